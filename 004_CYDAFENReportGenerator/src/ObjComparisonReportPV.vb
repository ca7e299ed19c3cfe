''' <summary>
''' Holds one PV entry: name, building, peak power, area, descriptive text fields, generated
''' electricity and a surface specification string. The constructor seeds five descriptive strings
''' with a dash, so they read as "-" until a caller replaces them. The remaining strings start as
''' Nothing and the numbers start as 0.
''' </summary>
Public Class ObjComparisonReportPV
#Region "Declarations"
    Private _Name As String
    Private _Building As String
    Private _PeakPower As Double
    Private _Area As Double
    Private _VentilationStrategy As String
    Private _Shading As String
    Private _Orientation As String
    Private _Inclination As String
    Private _SolarReflectance As String
    Private _GeneratedElectricity As Double
    '----RdSAP Additions------------------------------------------------------------------------------------------------------
    Private _SurfaceSpecification As String
#End Region

    ''' <summary>
    ''' The defaults are set through the property setters rather than the fields, which has the same
    ''' effect because the setters only assign. Name, Building and SurfaceSpecification are left as
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        VentilationStrategy = "-"
        Shading = "-"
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
    ''' <summary>
    ''' Peak power, area and generated electricity are plain Doubles with no unit conversion or
    ''' range check.
    ''' </summary>
    Public Property PeakPower() As Double
        Get
            Return _PeakPower
        End Get
        Set(ByVal value As Double)
            _PeakPower = value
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
    ''' <summary>
    ''' Setting a descriptive property to Nothing or to an empty string overwrites the dash default,
    ''' and nothing restores it.
    ''' </summary>
    Public Property VentilationStrategy() As String
        Get
            Return _VentilationStrategy
        End Get
        Set(ByVal value As String)
            _VentilationStrategy = value
        End Set
    End Property
    Public Property Shading() As String
        Get
            Return _Shading
        End Get
        Set(ByVal value As String)
            _Shading = value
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
    Public Property GeneratedElectricity() As Double
        Get
            Return _GeneratedElectricity
        End Get
        Set(ByVal value As Double)
            _GeneratedElectricity = value
        End Set
    End Property
    '----RdSAP Additions-----------------------------------------------------------------------------
    Public Property SurfaceSpecification() As String
        Get
            ' Surface specification gets no dash default, unlike the five descriptive strings set
            ' in the constructor.
            Return _SurfaceSpecification
        End Get
        Set(ByVal value As String)
            _SurfaceSpecification = value
        End Set
    End Property
#End Region
End Class
