''' <summary>
''' Holds one source record: name, building, fuel source, type, efficiency beside a notional
''' efficiency, consumption and category, each behind a pass-through property with no checks.
''' </summary>
Public Class objComparisonReportHeatCoolSource

    Private _Name As String
    Private _Building As String
    Private _FuelSource As String
    Private _Type As String
    ''' <summary>
    ''' Both efficiencies are Strings, so they are kept as text and are not compared or converted as
    ''' numbers here; either may be Nothing when unset.
    ''' </summary>
    Private _Efficiency As String
    Private _NotionalEfficiency As String
    ''' <summary>
    ''' Consumption is the only numeric property; it reads 0 until set and accepts negative values.
    ''' </summary>
    Private _Consumption As Double
    ''' <summary>
    ''' Category is free text, and this class has no fixed set of allowed values for it.
    ''' </summary>
    Private _Category As String

#Region " Getters & Setters "

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Building() As String
        Get
            Return _Building
        End Get
        Set(ByVal value As String)
            _Building = value
        End Set
    End Property

    Public Property FuelSource() As String
        Get
            Return _FuelSource
        End Get
        Set(ByVal value As String)
            _FuelSource = value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property

    Public Property Efficiency() As String
        Get
            Return _Efficiency
        End Get
        Set(ByVal value As String)
            _Efficiency = value
        End Set
    End Property

    Public Property NotionalEfficiency() As String
        Get
            Return _NotionalEfficiency
        End Get
        Set(ByVal value As String)
            _NotionalEfficiency = value
        End Set
    End Property

    Public Property Consumption() As Double
        Get
            Return _Consumption
        End Get
        Set(ByVal value As Double)
            _Consumption = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property
#End Region

End Class
