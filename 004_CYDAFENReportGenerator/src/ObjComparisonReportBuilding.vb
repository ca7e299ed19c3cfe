''' <summary>
''' Holds three building-wide settings, each in three parallel sets named Actual, Notional and
''' Reference: light metering flags, power factor correction text and air permeability. It also
''' holds a single floor area and a single weather location shared by all three sets. Each property
''' only passes its value to and from a private field, with no checks or derived values.
''' </summary>
Public Class objComparisonReportBuilding
    ''' <summary>
    ''' Booleans default to False, so an instance that is never filled reads as having no light
    ''' metering in any set.
    ''' </summary>
    Private _ActualLightMetering As Boolean
    Private _NotionalLightMetering As Boolean
    Private _ReferenceLightMetering As Boolean

    ''' <summary>
    ''' Power factor correction is kept as text, not as a number, so whatever string the caller
    ''' supplies is returned unchanged; unset values are Nothing.
    ''' </summary>
    Private _ActualPowerFactorCorrection As String
    Private _NotionalPowerFactorCorrection As String
    Private _ReferencePowerFactorCorrection As String

    ''' <summary>
    ''' Air permeability values are plain Doubles with no range check, and they read as 0 until set.
    ''' </summary>
    Private _ActualAirPerm As Double
    Private _NotionalAirPerm As Double
    Private _ReferenceAirPerm As Double

    ''' <summary>
    ''' Floor area and weather location have no Actual, Notional or Reference variants; one value
    ''' serves all three sets.
    ''' </summary>
    Private _BuildingFloorArea As Double

    Private _WeatherLocation As String

#Region " Getters & Setters "

    Public Property ActualLightMetering() As Boolean
        Get
            Return _ActualLightMetering
        End Get
        Set(ByVal value As Boolean)
            _ActualLightMetering = value
        End Set
    End Property

    Public Property NotionalLightMetering() As Boolean
        Get
            Return _NotionalLightMetering
        End Get
        Set(ByVal value As Boolean)
            _NotionalLightMetering = value
        End Set
    End Property

    Public Property ReferenceLightMetering() As Boolean
        Get
            Return _ReferenceLightMetering
        End Get
        Set(ByVal value As Boolean)
            _ReferenceLightMetering = value
        End Set
    End Property

    Public Property ActualPowerFactorCorrection() As String
        Get
            Return _ActualPowerFactorCorrection
        End Get
        Set(ByVal value As String)
            _ActualPowerFactorCorrection = value
        End Set
    End Property

    Public Property NotionalPowerFactorCorrection() As String
        Get
            Return _NotionalPowerFactorCorrection
        End Get
        Set(ByVal value As String)
            _NotionalPowerFactorCorrection = value
        End Set
    End Property

    Public Property ReferencePowerFactorCorrection() As String
        Get
            Return _ReferencePowerFactorCorrection
        End Get
        Set(ByVal value As String)
            _ReferencePowerFactorCorrection = value
        End Set
    End Property

    Public Property ActualAirPerm() As Double
        Get
            Return _ActualAirPerm
        End Get
        Set(ByVal value As Double)
            _ActualAirPerm = value
        End Set
    End Property

    Public Property NotionalAirPerm() As Double
        Get
            Return _NotionalAirPerm
        End Get
        Set(ByVal value As Double)
            _NotionalAirPerm = value
        End Set
    End Property

    Public Property ReferenceAirPerm() As Double
        Get
            Return _ReferenceAirPerm
        End Get
        Set(ByVal value As Double)
            _ReferenceAirPerm = value
        End Set
    End Property

    Public Property BuildingFloorArea() As Double
        Get
            Return _BuildingFloorArea
        End Get
        Set(ByVal value As Double)
            _BuildingFloorArea = value
        End Set
    End Property

    Public Property WeatherLocation() As String
        Get
            Return _WeatherLocation
        End Get
        Set(ByVal value As String)
            _WeatherLocation = value
        End Set
    End Property

#End Region

End Class
