''' <summary>
''' Holds one CHP entry's name, owning building, heat-to-power ratio, overall efficiency and
''' generated electricity as pass-through properties with no logic.
''' </summary>
Public Class ObjComparisonReportCHP

    Private _Name As String
    Private _Building As String
    Private _HeatToPowerRatio As Double
    ''' <summary>
    ''' Overall efficiency is a String while the ratio and the electricity are Doubles, so it is
    ''' stored and returned as text with no parsing or unit conversion. Unset strings read as
    ''' Nothing and unset numbers read as 0.
    ''' </summary>
    Private _OverallEfficiency As String
    Private _GeneratedElectricity As Double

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

    Public Property HeatToPowerRatio() As Double
        Get
            Return _HeatToPowerRatio
        End Get
        Set(ByVal value As Double)
            _HeatToPowerRatio = value
        End Set
    End Property

    Public Property OverallEfficiency() As String
        Get
            Return _OverallEfficiency
        End Get
        Set(ByVal value As String)
            _OverallEfficiency = value
        End Set
    End Property

    Public Property GeneratedElectricity() As Double
        Get
            Return _GeneratedElectricity
        End Get
        Set(ByVal value As Double)
            _GeneratedElectricity = value
        End Set
    End Property

#End Region

End Class
