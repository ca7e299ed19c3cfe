' Holds per-zone overheating results and the hourly data behind them. ObjDFES and
' objDomOverheatMechVent are result records, and objDFESAdaptiveTemp holds one day's theta values.
' DFESLoadsStorage keeps one zone's year of hourly values, filled one day at a time by the add and
' calculate methods and read back per day as 24-hour slices. Both temperature arrays must be
' filled before the operative temperature or calculateDeltaTArray is used, since both blend dry
' bulb and radiant values.
Imports TSD
Public Class ObjDFES
    Property ZoneName As String
    Property OccSummerHours As Integer
    Property MaxExceedHours As Integer
    Property C1Hours As Integer
    Property C2WeightedExceed As Single
    Property C3HoursExceed As Integer
    Property HasPassed As Boolean
    Property WindSpeed As Single
    ReadOnly Property HasPassedString As String
        Get
            ' Looks up the pass or fail text by resource key, so the wording follows the resources
            ' loaded into reportGlobals.RM.
            If HasPassed Then Return reportGlobals.RM.GetString("DFES_Pass") Else Return reportGlobals.RM.GetString("DFES_Fail")
        End Get
    End Property
    Property ZoneOrderInteger As Integer
    Property Day As Integer
    Property PeakOperativeTemp As Single
    Property IncorrectZoneSetup As Boolean
    Property IsBedroom As Boolean
    Public Property RoomUse As String
    Property BedroomNightOccupancy As Integer
    Property BedroomLimitingHours As Integer
    Property BedroomHoursOverLimitingValue As Integer
    Property SpaceType As String

End Class

Public Class objDFESAdaptiveTemp
    Property Day As String
    Property theta_ed As Single
    Property theta_rm As Single
    Property theta_comf As Single
    Property theta_max As Single
    Property theta_upp As Single
End Class

Public Class DFESLoadsStorage
    ''' <summary>
    ''' Each hourly array has 8761 elements so hour h of the year sits at index h, with index 0
    ''' unused; day d occupies d*24-23 to d*24, e.g. day 1 is 1 to 24 and day 365 is 8737 to 8760.
    ''' </summary>
    Private drybulbArrayField(8760) As Single

    Private radiantArrayField(8760) As Single

    Private occupancyArrayField(8760) As Boolean

    Private pollutantArray(8760) As Single

    Private ventArray(8760) As Single

    ''' <summary>
    ''' Whole-degree difference between operative temperature and the day's comfort value, written
    ''' only for days 121 to 273 by calculateDeltaTArray; all other hours stay 0.
    ''' </summary>
    Private deltaTarray(8760) As Integer

    Public systemType As BB101SystemType

    Public spaceType As BB101SpaceType

    Property zoneName As String

    Property GUID As String

    ''' <summary>
    ''' Air speed that weights dry bulb against radiant temperature in the operative temperature;
    ''' both constructors default it to 0.1.
    ''' </summary>
    Property WindSpeed As Single

    Public Sub New(Optional wind_speed As Single = 0.1)
        WindSpeed = wind_speed
    End Sub

    Public Sub New(ByVal Zonename As String, ByVal ZoneGuid As String, Optional WindSpeed As Single = 0.1)
        Me.New(WindSpeed)
        Me.zoneName = Zonename
        Me.GUID = ZoneGuid
    End Sub

    ''' <summary>
    ''' Default property, so storage(day) gives that day's operative temperatures in elements 1 to
    ''' 24 of a 25-element array, element 0 left 0. Each hour is (db*sqrt(10v)+mrt)/(1+sqrt(10v));
    ''' at v=0.1 the weight is 1, so dry bulb 24 and radiant 26 give 25.
    ''' </summary>
    Default Public ReadOnly Property DayResultantArray(ByVal day As Integer) As Array
        Get
            Dim Temparray(24) As Single
            Dim ArrayStart As Integer = day * 24 - 23
            Dim TempIteration As Integer = 1
            For hour As Integer = ArrayStart To ArrayStart + 23
                Temparray(TempIteration) = ((drybulbArrayField(hour) *
                Math.Sqrt((10 * WindSpeed)) + radiantArrayField(hour)) / (1 + Math.Sqrt((10 * WindSpeed))))
                TempIteration += 1
            Next
            Return Temparray
        End Get
    End Property

    Public ReadOnly Property DayOccupiedArray(ByVal day As Integer) As Boolean()
        Get
            Dim Temparray(24) As Boolean
            Dim ArrayStart As Integer = day * 24 - 23
            Dim TempIteration As Integer = 1
            For hour As Integer = ArrayStart To ArrayStart + 23
                Temparray(TempIteration) = occupancyArrayField(hour)
                TempIteration += 1
            Next
            Return Temparray
        End Get
    End Property

    ''' <summary>
    ''' The input is read from index 1 to 24, one value per hour of the day; type 1 fills dry bulb,
    ''' type 2 radiant, and any other type throws.
    ''' </summary>
    Public Sub addToTemperatureArray(ByVal array As Array, ByVal day As Integer, ByVal temperatureType As TSD.tsdZoneArray)
        Dim ArrayStart As Integer = day * 24 - 23
        Dim TempIteration As Integer = 1
        If temperatureType = 1 Then
            For hour As Integer = ArrayStart To ArrayStart + 23
                drybulbArrayField(hour) = array(TempIteration)
                TempIteration += 1
            Next

        ElseIf temperatureType = 2 Then
            For hour As Integer = ArrayStart To ArrayStart + 23
                radiantArrayField(hour) = array(TempIteration)
                TempIteration += 1
            Next
        Else
            Throw New NotImplementedException("Expected dry bulb or MRT")
        End If
    End Sub

    ''' <summary>
    ''' An hour counts as occupied only when its input value is above zero, so 0 or negative values
    ''' mean unoccupied; the input is read from index 1.
    ''' </summary>
    Public Sub calculateOccHours(ByVal array As Array, ByVal day As Integer)
        Dim ArrayStart As Integer = day * 24 - 23
        Dim TempIteration As Integer = 1
        For hour As Integer = ArrayStart To ArrayStart + 23
            If array(TempIteration) > 0 Then
                occupancyArrayField(hour) = True
            Else
                occupancyArrayField(hour) = False
            End If
            TempIteration += 1
        Next
    End Sub

    Public Sub addToVentilationArray(ByVal array As Array, day As Integer)
        Dim ArrayStart As Integer = day * 24 - 23
        Dim TempIteration As Integer = 1
        For hour As Integer = ArrayStart To ArrayStart + 23
            ventArray(hour) = array(TempIteration)
            TempIteration += 1
        Next
    End Sub

    Public Sub addToPollutantArray(ByVal array As Array, day As Integer)
        Dim ArrayStart As Integer = day * 24 - 23
        Dim TempIteration As Integer = 1
        For hour As Integer = ArrayStart To ArrayStart + 23
            pollutantArray(hour) = array(TempIteration)
            TempIteration += 1
        Next
    End Sub

    ''' <summary>
    ''' Needs both temperature arrays filled for days 121 to 273 and a comfort array with at least
    ''' 273 per-day entries, since day d reads element d-1; only hours 2881 to 6552 are written.
    ''' </summary>
    Public Sub calculateDeltaTArray(ByVal comfortRangeArray() As Single)
        Dim internaltemp As Single
        For day = 121 To 273
            internaltemp = comfortRangeArray(day - 1) 'This array is zero based, and has 1 element for each day of the year
            Dim ArrayStart As Integer = day * 24 - 23
            Dim TempIteration As Integer = 1
            Dim operativeTemp As Single
            For hour As Integer = ArrayStart To ArrayStart + 23
                operativeTemp = (drybulbArrayField(hour) * Math.Sqrt((10 * WindSpeed)) + radiantArrayField(hour)) / (1 + Math.Sqrt((10 * WindSpeed)))
                ' Rounding away from zero pushes halves outward: operative 25.5 against comfort 24
                ' gives 2, and a difference of -1.5 gives -2.
                deltaTarray(hour) = Math.Round(operativeTemp - internaltemp, 0, MidpointRounding.AwayFromZero)
                TempIteration += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Returns the stored whole-degree differences as Single in elements 1 to 24, element 0 left 0.
    ''' </summary>
    Public ReadOnly Property DayDeltaTArray(ByVal day As Integer) As Single()
        Get
            Dim Temparray(24) As Single
            Dim ArrayStart As Integer = day * 24 - 23
            Dim TempIteration As Integer = 1
            For hour As Integer = ArrayStart To ArrayStart + 23
                Temparray(TempIteration) = deltaTarray(hour)
                TempIteration += 1
            Next
            Return Temparray
        End Get
    End Property

    ''' <summary>
    ''' The getter hands out the live backing array and the setter stores the given one; the per-day
    ''' methods index it by hour up to 8760, so a replacement needs that length.
    ''' </summary>
    Public Property VentilationArray() As [Single]()
        Get
            Return ventArray
        End Get
        Set(ByVal value As [Single]())
            ventArray = value
        End Set
    End Property

    Public Property PollutantResults As [Single]()
        Get
            Return pollutantArray
        End Get
        Set(ByVal value As [Single]())
            pollutantArray = value
        End Set
    End Property

    Public Property OccupancyArray() As System.Boolean()
        Get
            Return occupancyArrayField
        End Get
        Set(ByVal value As System.Boolean())
            occupancyArrayField = value
        End Set
    End Property
End Class

Public Class objDomOverheatMechVent
    Property ZoneName As String
    Property HasPassed As Boolean
    ReadOnly Property HasPassedString As String
        Get
            If HasPassed Then Return reportGlobals.RM.GetString("DFES_Pass") Else Return reportGlobals.RM.GetString("DFES_Fail")
        End Get
    End Property
    Property RoomUse As String
    Property MaxExceedHours As Integer
    Property TotalOccHours As Integer
    Property HoursOver26 As Integer
    Property IncorrectZoneSetup As Boolean
    Property ZoneOrderInteger As Integer
    Property IsBedroom As Boolean
    Property WindSpeed As Single
    Property Day As Integer
    Property PeakOperativeTemp As Single
End Class
