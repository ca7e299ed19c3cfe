''' <summary>
''' Holds one SHW panel entry: name, building, area, orientation, inclination, solar reflectance,
''' generated heat, a surface specification and three numeric coefficients, Alpha1, Alpha2 and
''' MaxEfficiency. The constructor sets orientation, inclination and solar reflectance to a dash.
''' Every other string starts as Nothing and every number starts as 0.
''' </summary>
Public Class ObjComparisonReportSHWPanel

#Region "Declarations"
    Private _Name As String
    Private _Building As String
    Private _Area As Double
    Private _Orientation As String
    Private _Inclination As String
    Private _SolarReflectance As String
    Private _GeneratedHeat As Double

    '----RdSAP Additions------------------------------------------------------------------------------------------------------
    Private _SurfaceSpecification As String

    ''' <summary>
    ''' Alpha1, Alpha2 and MaxEfficiency are stored as given; nothing in this class combines them or
    ''' checks their range.
    ''' </summary>
    Private _Alpha1 As Double
    Private _Alpha2 As Double
    Private _MaxEfficiency As Double
#End Region

    ''' <summary>
    ''' Only three strings get the dash default here, fewer than the five in the PV constructor,
    ''' because this class has no ventilation or shading fields.
    ''' </summary>
    Public Sub New()
        Orientation = "-"
        Inclination = "-"
        SolarReflectance = "-"
    End Sub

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

    Public Property Area() As Double
        Get
            Return _Area
        End Get
        Set(ByVal value As Double)
            _Area = value
        End Set
    End Property

    Public Property Orientation() As String
        Get
            Return _Orientation
        End Get
        Set(ByVal value As String)
            _Orientation = value
        End Set
    End Property

    Public Property Inclination() As String
        Get
            Return _Inclination
        End Get
        Set(ByVal value As String)
            _Inclination = value
        End Set
    End Property

    Public Property SolarReflectance() As String
        Get
            Return _SolarReflectance
        End Get
        Set(ByVal value As String)
            _SolarReflectance = value
        End Set
    End Property

    ''' <summary>
    ''' Generated heat is a Double, whereas the PV and wind turbine entries hold generated
    ''' electricity.
    ''' </summary>
    Public Property GeneratedHeat() As Double
        Get
            Return _GeneratedHeat
        End Get
        Set(ByVal value As Double)
            _GeneratedHeat = value
        End Set
    End Property

    '----RdSAP Additions-----------------------------------------------------------------------------
    Public Property SurfaceSpecification() As String
        Get
            ' Surface specification has no default and reads Nothing until it is assigned.
            Return _SurfaceSpecification
        End Get
        Set(ByVal value As String)
            _SurfaceSpecification = value
        End Set
    End Property

    Public Property Alpha1() As Double
        Get
            Return _Alpha1
        End Get
        Set(ByVal value As Double)
            _Alpha1 = value
        End Set
    End Property
    Public Property Alpha2() As Double
        Get
            Return _Alpha2
        End Get
        Set(ByVal value As Double)
            _Alpha2 = value
        End Set
    End Property
    Public Property MaxEfficiency() As Double
        Get
            Return _MaxEfficiency
        End Get
        Set(ByVal value As Double)
            _MaxEfficiency = value
        End Set
    End Property
#End Region

End Class
