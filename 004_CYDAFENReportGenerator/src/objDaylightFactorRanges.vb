''' <summary>
''' Holds one zone's daylight factor samples and counts how many of them exceed a series of
''' thresholds. The thresholds step up from BaseDaylightFactor in multiples of Margin, from 0 to 10
''' multiples. Every public count property goes through one private parameterized helper. With the
''' defaults (base 0, margin 1), the thresholds are 0, 1, 2 and so on up to 10. The counts are
''' returned as Single, and the class is exposed to COM through ComClass.
''' </summary>
<ComClass()>
Public Class objDaylightFactorRanges

    Private ZoneNameField As String
    Private BaseDaylightFactorField As Single = 0
    Private MarginField As Single = 1
    ''' <summary>
    ''' This field starts as Nothing. TotalDataPoints and every count property read it, so they fail
    ''' until an array has been assigned.
    ''' </summary>
    Private DaylightFactorsField As Single()

    Public Property ZoneName As String
        Get
            Return ZoneNameField
        End Get
        Set(value As String)
            ZoneNameField = value
        End Set
    End Property
    Public Property BaseDaylightFactor As Single
        Get
            Return BaseDaylightFactorField
        End Get
        Set(value As Single)
            BaseDaylightFactorField = value
        End Set
    End Property
    Public Property Margin As Single
        Get
            Return MarginField
        End Get
        Set(value As Single)
            MarginField = value
        End Set
    End Property

    Public Property DaylightFactors As Single()
        Get
            Return DaylightFactorsField
        End Get
        Set(value As Single())
            DaylightFactorsField = value
        End Set
    End Property

    Public ReadOnly Property TotalDataPoints As Single
        Get
            Return DaylightFactors.Count
        End Get
    End Property
    ''' <summary>
    ''' The comparison is strictly greater than. For example, with base 2, margin 0.5 and
    ''' NoOfMargins 3, the threshold is 3.5. The samples {1, 3.5, 4, 6} then give 2, because 3.5
    ''' itself is not counted.
    ''' </summary>
    Private ReadOnly Property PointsAboveBasePlusNoOfMargins(NoOfMargins As Integer) As Single
        Get
            Return Array.FindAll(
                Me.DaylightFactors,
                Function(x As Single) x > Me.BaseDaylightFactor + NoOfMargins * Me.Margin).Count
        End Get
    End Property
    ''' <summary>
    ''' Each public wrapper fixes the multiple, from 0 here to 10 at the end, so callers read plain
    ''' named properties instead of passing an argument. Because thresholds only rise, each count is
    ''' never larger than the one before it.
    ''' </summary>
    Public ReadOnly Property PointsAboveBase As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(0)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus1Margin As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(1)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus2Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(2)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus3Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(3)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus4Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(4)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus5Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(5)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus6Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(6)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus7Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(7)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus8Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(8)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus9Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(9)
        End Get
    End Property
    Public ReadOnly Property PointsAboveBasePlus10Margins As Single
        Get
            Return PointsAboveBasePlusNoOfMargins(10)
        End Get
    End Property

End Class
