' Checks each zone's hourly CO2 results against BB101 limits over a range of days and adds result
' objects to the caller's collection. CalculateBB101Pollutant walks every zone and picks a
' daily-mean limit and an absolute limit from the zone's system type. For each day it examines
' seven hourly values starting at a fixed daytime index. interpolate5Mins is called once per hour
' with the previous and current hourly values and a four-point window that the caller keeps for
' the whole day, so a run of high values can span an hour boundary. Depending on dayByDayForZone,
' it produces one object per day or one summary object per zone.
Imports TasConv

Module BB101Mod

    ''' <summary>
    ''' Splits the hour between startOfHour and endOfHour into twelve 5-minute points by linear
    ''' steps and slides a four-point window over them. It returns True as soon as all four points
    ''' in the window are above theLimit, and False otherwise. Example: start 1000, end 2200 and
    ''' limit 1500 give a step of 100; the window first holds 1000 to 1300, and at the ninth point
    ''' it holds 1600, 1700, 1800 and 1900, all above the limit, so True is returned.
    ''' </summary>
    Friend Function interpolate5Mins(ByVal startOfHour As Single, ByVal endOfHour As Single, ByRef fiveMinStorage() As Single, ByVal theLimit As Single) As Boolean

        ' When both ends are at or below the limit, no point between them can exceed it, so the
        ' window is discarded and the next call starts a fresh one.
        If startOfHour <= theLimit And endOfHour <= theLimit Then
            fiveMinStorage = Nothing
            Return False
        End If
        Dim stepValue As Single = (endOfHour - startOfHour) / 12

        For i As Integer = 1 To 12

            ' A missing window is filled with the first four points at once, with index 3 oldest
            ' and index 0 newest. i is advanced so that it keeps matching the step count of index
            ' 0, which holds start plus i steps.
            If fiveMinStorage Is Nothing Then
                ReDim fiveMinStorage(3)
                fiveMinStorage(3) = startOfHour
                fiveMinStorage(2) = fiveMinStorage(3) + stepValue
                fiveMinStorage(1) = fiveMinStorage(2) + stepValue
                fiveMinStorage(0) = fiveMinStorage(1) + stepValue
                i = i + 2
            Else
                ' Otherwise the window shifts by one: the oldest point is dropped and a new point
                ' one step above the newest is added. A window kept from the previous hour
                ' continues from that hour's end value.
                fiveMinStorage(3) = fiveMinStorage(2)
                fiveMinStorage(2) = fiveMinStorage(1)
                fiveMinStorage(1) = fiveMinStorage(0)
                fiveMinStorage(0) = fiveMinStorage(0) + stepValue
            End If

            ' A single point at or below the limit means the window has not yet been above it for
            ' four consecutive points.
            Dim below5MinCheck As Boolean = False
            For j As Integer = 0 To 3
                If fiveMinStorage(j) <= theLimit Then
                    below5MinCheck = True
                    Exit For
                End If
            Next
            If Not below5MinCheck Then
                Return True
            End If

        Next
        ' Index 0 is set exactly to endOfHour, replacing the accumulated sum of steps, so the next
        ' hour's shifts start from the true hourly value.
        fiveMinStorage(0) = endOfHour
        Return False
    End Function
    Friend Sub CalculateBB101Pollutant(ByVal zoneLoadsDict As Dictionary(Of String, DFESLoadsStorage), ByRef tuPoll As TasConv.TasUnit, ByVal startDay As Integer, ByVal endDay As Integer, ByVal pollAboveExternalLimit As Single, ByRef progress As Double, ByVal orderedZoneNameList As List(Of String), ByVal dayByDayForZone As Boolean, ByRef resultsCollection As Collection, ByRef bworker As System.ComponentModel.BackgroundWorker)

        Dim tc As New TasConverterClass
        Dim scholOccupierLimit As Single = 2000 'ppm
        Dim scholClassroomLimit As Single = 1500 'ppm
        Dim nonScholClassroomLimit As Single = 1500 'ppm
        Dim nonScholGeneralLimit As Single = 1000 'ppm

        ' The four ppm limits are converted to the kg/kg CO2 mass concentration that the results
        ' use before any comparison.
        scholOccupierLimit = tc.GetValueByValue(scholOccupierLimit, 211, 1, 0) 'in kg/kg. 'CO2 mass concentration
        scholClassroomLimit = tc.GetValueByValue(scholClassroomLimit, 211, 1, 0) 'in kg/kg. 
        nonScholClassroomLimit = tc.GetValueByValue(nonScholClassroomLimit, 211, 1, 0) 'in kg/kg. 
        nonScholGeneralLimit = tc.GetValueByValue(nonScholGeneralLimit, 211, 1, 0) 'in kg/kg.


        For Each keyval As KeyValuePair(Of String, DFESLoadsStorage) In zoneLoadsDict
            Dim pollAnnualResults As Single() = keyval.Value.PollutantResults
            Dim occAnnualResults As Boolean() = keyval.Value.OccupancyArray
            Dim ventAnnualResults As Single() = keyval.Value.VentilationArray

            Dim maxDailyPollLevel As Single = 0
            Dim maxMeanDailyPollLevel As Single = 0
            Dim noOfAbsoluteLimitFailures As Integer = 0
            Dim absoluteLimitCheck As Boolean = False
            Dim totalOccupiedHours As Integer = 0
            Dim totalExternalLimitFailures As Single = 0
            Dim dailyAverageLimit As Single = 0
            Dim absoluteLimit As Single = 0
            Dim averagePollExceedCheck As Boolean = False

            ' Natural ventilation uses 1500 ppm for the daily mean and 2000 ppm as the absolute
            ' limit, and mechanical ventilation uses 1000 and 1500. Hybrid zones are set per day
            ' below, and any other system type leaves both limits at 0.
            If keyval.Value.systemType = BB101SystemType.NaturalVent Then
                dailyAverageLimit = nonScholClassroomLimit
                absoluteLimit = scholOccupierLimit
            ElseIf keyval.Value.systemType = BB101SystemType.MechVent Then
                dailyAverageLimit = nonScholGeneralLimit
                absoluteLimit = scholClassroomLimit
            End If

            For i As Integer = startDay To endDay
                Dim dailyCalculation As Single = 0
                Dim dailyOccupiedHours As Integer = 0
                Dim dailyMaxPoll As Single = 0
                Dim hoursOverExtLimit As Integer = 0
                Dim absLimitCheck As Boolean = False

                ' Each day uses seven consecutive hourly indices starting at hour; for day 1 that
                ' is 10 to 16, and for day 2 it is 34 to 40.
                Dim hour As Integer = 24 * (i - 1) + 10 '9am
                ' Reset every day so the 5-minute window carries across hours within a day but not
                ' between days.
                Dim below5MinCheck As Single() = Nothing
                Dim occCheck As Boolean = False

                For j As Integer = 0 To 6
                    If occAnnualResults(hour + j) = True Then
                        occCheck = True
                        Exit For
                    End If
                Next

                ' A day with no occupied hour in the window is left out of all totals. In
                ' day-by-day mode it still gets a record holding only zone, order, system type and
                ' day.
                If Not occCheck Then
                    If dayByDayForZone Then
                        Dim newObjBB101 As New objBB101_2016
                        newObjBB101.ZoneName = keyval.Value.zoneName
                        ' IndexOf gives -1 when the zone name is not in orderedZoneNameList.
                        newObjBB101.zoneOrderInteger = orderedZoneNameList.IndexOf(keyval.Value.zoneName)
                        newObjBB101.SetSystemType = keyval.Value.systemType
                        newObjBB101.Day = i
                        resultsCollection.Add(newObjBB101)
                    End If
                    Continue For
                End If
                ' A hybrid zone is judged as naturally ventilated on days when no hour in the
                ' window has ventilation above 0, and as mechanical otherwise. Because the limits
                ' change per day, the zone summary reports them as -9999.
                If keyval.Value.systemType = BB101SystemType.Hybrid Then
                    Dim naturalOpening As Boolean = True
                    For j As Integer = 0 To 6
                        If ventAnnualResults(hour + j) > 0 Then
                            naturalOpening = False
                            Exit For
                        End If
                    Next
                    If naturalOpening Then
                        dailyAverageLimit = nonScholClassroomLimit
                        absoluteLimit = scholOccupierLimit
                    Else
                        dailyAverageLimit = nonScholGeneralLimit
                        absoluteLimit = scholClassroomLimit
                    End If
                End If

                ' j only counts seven iterations; the data index is hour, which advances at the
                ' end of each pass.
                For j As Integer = 10 To 16 '5pm - dailyCalc

                    If occAnnualResults(hour) Then
                        dailyOccupiedHours = dailyOccupiedHours + 1
                    End If
                    ' All seven values enter the daily sum and the external-limit count, whether
                    ' or not the hour is occupied. maxDailyPollLevel runs over every day of the
                    ' zone, while dailyMaxPoll is kept per day only for day-by-day records.
                    dailyCalculation = dailyCalculation + pollAnnualResults(hour)
                    If maxDailyPollLevel < pollAnnualResults(hour) Then
                        maxDailyPollLevel = pollAnnualResults(hour)
                    End If

                    If dayByDayForZone Then
                        If dailyMaxPoll < pollAnnualResults(hour) Then
                            dailyMaxPoll = pollAnnualResults(hour)
                        End If
                    End If

                    If pollAnnualResults(hour) >= pollAboveExternalLimit Then
                        hoursOverExtLimit = hoursOverExtLimit + 1
                    End If

                    If dayByDayForZone Then
                        ' The absolute-limit test interpolates from the preceding hourly value to
                        ' the current one, so the first pass also reads index hour - 1. Once the
                        ' flag is set, it stays True for the day, or for the whole zone in summary
                        ' mode.
                        If Not absLimitCheck And interpolate5Mins(pollAnnualResults(hour - 1), pollAnnualResults(hour), below5MinCheck, absoluteLimit) Then
                            absLimitCheck = True
                        End If
                    Else
                        If Not absoluteLimitCheck And interpolate5Mins(pollAnnualResults(hour - 1), pollAnnualResults(hour), below5MinCheck, absoluteLimit) Then
                            absoluteLimitCheck = True
                        End If
                    End If

                    hour = hour + 1
                Next

                ' Daily mean over the seven values. Any day whose mean is above dailyAverageLimit
                ' marks the zone as exceeding, and the largest mean is kept for the summary.
                dailyCalculation = dailyCalculation / 7
                If dailyCalculation > dailyAverageLimit Then
                    averagePollExceedCheck = True
                End If
                If maxMeanDailyPollLevel < dailyCalculation Then
                    maxMeanDailyPollLevel = dailyCalculation
                End If
                totalOccupiedHours = totalOccupiedHours + dailyOccupiedHours
                totalExternalLimitFailures = totalExternalLimitFailures + hoursOverExtLimit

                If dayByDayForZone Then
                    Dim newObjBB101 As New objBB101_2016
                    newObjBB101.ZoneName = keyval.Value.zoneName
                    newObjBB101.zoneOrderInteger = orderedZoneNameList.IndexOf(keyval.Value.zoneName)
                    newObjBB101.SetSystemType = keyval.Value.systemType
                    newObjBB101.Day = i
                    newObjBB101.NoOfOccupiedHours = dailyOccupiedHours
                    ' Values pass through unitsConversion with tuPoll before they are stored, so
                    ' records hold report units rather than kg/kg.
                    newObjBB101.AbsCO2Limit = unitsConversion(tuPoll, absoluteLimit)
                    newObjBB101.PeakOverallCO2 = unitsConversion(tuPoll, dailyMaxPoll)
                    newObjBB101.AbsCO2LimitExceeded = absLimitCheck
                    newObjBB101.AverageDailyCO2Limit = unitsConversion(tuPoll, dailyAverageLimit)
                    newObjBB101.PeakDailyAverageC02 = unitsConversion(tuPoll, dailyCalculation)
                    newObjBB101.HoursOverOutsideCO2Limit = hoursOverExtLimit
                    resultsCollection.Add(newObjBB101)
                End If
            Next


            If Not dayByDayForZone Then
                Dim newObjBB101 As New objBB101_2016
                With newObjBB101
                    .ZoneName = keyval.Value.zoneName
                    .zoneOrderInteger = orderedZoneNameList.IndexOf(keyval.Value.zoneName)
                    .PeakDailyAverageC02 = unitsConversion(tuPoll, maxMeanDailyPollLevel)
                    .PeakOverallCO2 = unitsConversion(tuPoll, maxDailyPollLevel)
                    .AbsCO2LimitExceeded = absoluteLimitCheck
                    .SetSystemType = keyval.Value.systemType
                    .HoursOverOutsideCO2Limit = totalExternalLimitFailures
                    .NoOfOccupiedHours = totalOccupiedHours
                    .AverageCO2LevelExceeded = averagePollExceedCheck
                    If keyval.Value.systemType = BB101SystemType.Hybrid Then
                        .AbsCO2Limit = -9999
                        .AverageDailyCO2Limit = -9999
                    Else
                        .AbsCO2Limit = unitsConversion(tuPoll, absoluteLimit)
                        .AverageDailyCO2Limit = unitsConversion(tuPoll, dailyAverageLimit)
                    End If

                    ' More than half the occupied hours above the external level counts as a
                    ' majority. With 9 occupied hours the floor is 4, so 4 failures give False and
                    ' 5 give True.
                    If totalExternalLimitFailures <= Math.Floor(totalOccupiedHours / 2) Then
                        .MajorityHoursOverExtLevel = False
                    Else
                        .MajorityHoursOverExtLevel = True
                    End If
                    ' The zone passes only when none of the three checks is set: majority over the
                    ' external level, absolute limit, or daily mean. The text comes from the
                    ' resource manager.
                    If Not .MajorityHoursOverExtLevel And Not absoluteLimitCheck And Not .AverageCO2LevelExceeded Then
                        .PassOrFail = RM.GetString("BB101_2016_Pass")
                    Else
                        .PassOrFail = RM.GetString("BB101_2016_Fail")
                    End If
                End With
                resultsCollection.Add(newObjBB101)
            End If
            ' Progress is reported once per zone, after its results are added.
            reportProgressFromMods(progress, zoneLoadsDict.Count, 20, bworker)
        Next
    End Sub

End Module
