Imports TPD
''' <summary>
''' Turns hourly zone load arrays into totals over months, weeks or any inclusive day range of a
''' 365-day year, and rolls zone totals into a building total. ALSetMonthlyPeriod and
''' ALSetWeeklyPeriod map a period number to a LoadPeriod tag and a start and end day. Those days
''' feed ALSetInformation, which sums every load array of one zone through calculateSumLoads;
''' calculateSumLoads converts days to hourly indexes and scales each total down by 1000. A filled
''' zone holder can then be added into a shared objAnnual total by ALBuildingSummarySum, weighted by
''' the zone's Multiplicity. The remaining helpers invert the monthly day ranges and decode the 0 to
''' 3 output selection into flags and display text.
''' </summary>
Module AnnualLoadsMod

    ''' <summary>
    ''' Fills one zone's totals for days startDay to endDay inclusive. Each load array is read as
    ''' hourly values indexed from 1, so the day range must lie within what the arrays hold.
    ''' </summary>
    Friend Sub ALSetInformation(ByRef tempResultsHolder As objAnnual, ByVal element As ZoneAnnualLoads, ByVal startDay As Integer, ByVal endDay As Integer, ByVal period As objAnnual.LoadPeriod, ByVal zoneOrderList As List(Of String))
        ' The period tag is stored with the sums so the holder records which range its totals
        ' cover; nothing here checks that it matches startDay and endDay.
        tempResultsHolder.ResultPeriod = period
        tempResultsHolder.Name = element.zoneName
        tempResultsHolder.FloorArea = element.FloorArea
        tempResultsHolder.Multiplicity = element.Multiplicity
        ' Every load array is summed over the same hour window. For February (days 32 to 59) that
        ' is indexes 745 to 1416, which is 672 hourly values. Any one array that is too short
        ' throws here, which stops the method before the later fields are set.
        tempResultsHolder.Heating = calculateSumLoads(element.annualHeatingResults, startDay, endDay)
        tempResultsHolder.Cooling = calculateSumLoads(element.annualCoolingResults, startDay, endDay)
        ' The humidify and dehumidify totals use the same 1000 divisor as heat loads, so all eight
        ' sums share one scale.
        tempResultsHolder.Humidify = calculateSumLoads(element.annualHumidityResults, startDay, endDay)
        tempResultsHolder.Dehumidify = calculateSumLoads(element.annualDehumidityResults, startDay, endDay)
        tempResultsHolder.Solar = calculateSumLoads(element.annualSolarResults, startDay, endDay)
        tempResultsHolder.Lighting = calculateSumLoads(element.annualLightingResults, startDay, endDay)
        tempResultsHolder.Occupancy = calculateSumLoads(element.annualOccupancyResults, startDay, endDay)
        tempResultsHolder.Equipment = calculateSumLoads(element.annualEquipmentResults, startDay, endDay)
        ' Internal is built from the three sums above, so it must stay after them.
        tempResultsHolder.Internal = tempResultsHolder.Lighting + tempResultsHolder.Equipment + tempResultsHolder.Occupancy
        ' IndexOf gives -1 when the zone name is not in the order list.
        tempResultsHolder.ZoneNameOrder = zoneOrderList.IndexOf(tempResultsHolder.Name)
    End Sub

    ''' <summary>
    ''' Day numbers assume a 365-day year with no leap day; for example, February is days 32 to 59.
    ''' A month outside 1 to 12 leaves every ByRef value as it was. These ranges must match
    ''' ALGetMonthInteger.
    ''' </summary>
    Friend Sub ALSetMonthlyPeriod(ByVal month As Integer, ByRef period As objAnnual.LoadPeriod, ByRef monthStartDay As Integer, ByRef monthEndDay As Integer)
        ' Each month starts one day after the previous month ends. For example, March starts at 31
        ' + 28 + 1 = 60, so the ranges cover days 1 to 365 with no gaps or overlaps.
        Select Case month
            Case 1
                period = objAnnual.LoadPeriod.January
                monthStartDay = 1
                monthEndDay = 31
            Case 2
                period = objAnnual.LoadPeriod.February
                monthStartDay = 32
                monthEndDay = 59
            Case 3
                period = objAnnual.LoadPeriod.March
                ' With no leap day in this count, day 60 is always the first day of March, and
                ' hour index 60*24-23 = 1417 is its first hour.
                monthStartDay = 60
                monthEndDay = 90
            Case 4
                period = objAnnual.LoadPeriod.April
                monthStartDay = 91
                monthEndDay = 120
            Case 5
                period = objAnnual.LoadPeriod.May
                monthStartDay = 121
                monthEndDay = 151
            Case 6
                period = objAnnual.LoadPeriod.June
                monthStartDay = 152
                monthEndDay = 181
            Case 7
                period = objAnnual.LoadPeriod.July
                monthStartDay = 182
                monthEndDay = 212
            Case 8
                period = objAnnual.LoadPeriod.August
                monthStartDay = 213
                monthEndDay = 243
            Case 9
                period = objAnnual.LoadPeriod.September
                monthStartDay = 244
                monthEndDay = 273
            Case 10
                period = objAnnual.LoadPeriod.October
                monthStartDay = 274
                monthEndDay = 304
            Case 11
                period = objAnnual.LoadPeriod.November
                monthStartDay = 305
                monthEndDay = 334
            Case 12
                period = objAnnual.LoadPeriod.December
                monthStartDay = 335
                ' December ends on day 365, which is the last day that ALGetMonthInteger and the
                ' week-53 range accept, so monthly totals and weekly totals cover the same hours.
                monthEndDay = 365
        End Select
    End Sub

    ''' <summary>
    ''' Weeks are seven-day blocks from day 1, so week n covers days 7n-6 to 7n; for example, week
    ''' 10 is days 64 to 70. Week 53 holds only day 365, so the whole 365-day year is covered. A
    ''' week outside 1 to 53 leaves the ByRef values unchanged.
    ''' </summary>
    Friend Sub ALSetWeeklyPeriod(ByVal week As Integer, ByRef period As objAnnual.LoadPeriod, ByRef weekStartDay As Integer, ByRef weekEndDay As Integer)
        ' Week ranges ignore month boundaries. For example, week 5 (days 29 to 35) spans the end
        ' of January and the start of February, so weekly totals cannot be added up to give
        ' monthly totals.
        Select Case week
            Case 1
                period = objAnnual.LoadPeriod.Week1
                weekStartDay = 1
                weekEndDay = 7
            Case 2
                period = objAnnual.LoadPeriod.Week2
                weekStartDay = 8
                weekEndDay = 14
            Case 3
                period = objAnnual.LoadPeriod.Week3
                weekStartDay = 15
                weekEndDay = 21
            Case 4
                period = objAnnual.LoadPeriod.Week4
                weekStartDay = 22
                weekEndDay = 28
            Case 5
                period = objAnnual.LoadPeriod.Week5
                weekStartDay = 29
                weekEndDay = 35
            Case 6
                period = objAnnual.LoadPeriod.Week6
                weekStartDay = 36
                weekEndDay = 42
            Case 7
                period = objAnnual.LoadPeriod.Week7
                weekStartDay = 43
                weekEndDay = 49
            Case 8
                period = objAnnual.LoadPeriod.Week8
                weekStartDay = 50
                weekEndDay = 56
            Case 9
                period = objAnnual.LoadPeriod.Week9
                weekStartDay = 57
                weekEndDay = 63
            Case 10
                period = objAnnual.LoadPeriod.Week10
                weekStartDay = 64
                weekEndDay = 70
            Case 11
                period = objAnnual.LoadPeriod.Week11
                weekStartDay = 71
                weekEndDay = 77
            Case 12
                period = objAnnual.LoadPeriod.Week12
                weekStartDay = 78
                weekEndDay = 84
            Case 13
                period = objAnnual.LoadPeriod.Week13
                weekStartDay = 85
                weekEndDay = 91
            Case 14
                period = objAnnual.LoadPeriod.Week14
                weekStartDay = 92
                weekEndDay = 98
            Case 15
                period = objAnnual.LoadPeriod.Week15
                weekStartDay = 99
                weekEndDay = 105
            Case 16
                period = objAnnual.LoadPeriod.Week16
                weekStartDay = 106
                weekEndDay = 112
            Case 17
                period = objAnnual.LoadPeriod.Week17
                weekStartDay = 113
                weekEndDay = 119
            Case 18
                period = objAnnual.LoadPeriod.Week18
                weekStartDay = 120
                weekEndDay = 126
            Case 19
                period = objAnnual.LoadPeriod.Week19
                weekStartDay = 127
                weekEndDay = 133
            Case 20
                period = objAnnual.LoadPeriod.Week20
                weekStartDay = 134
                weekEndDay = 140
            Case 21
                period = objAnnual.LoadPeriod.Week21
                weekStartDay = 141
                weekEndDay = 147
            Case 22
                period = objAnnual.LoadPeriod.Week22
                weekStartDay = 148
                weekEndDay = 154
            Case 23
                period = objAnnual.LoadPeriod.Week23
                weekStartDay = 155
                weekEndDay = 161
            Case 24
                period = objAnnual.LoadPeriod.Week24
                weekStartDay = 162
                weekEndDay = 168
            Case 25
                period = objAnnual.LoadPeriod.Week25
                weekStartDay = 169
                weekEndDay = 175
            Case 26
                period = objAnnual.LoadPeriod.Week26
                weekStartDay = 176
                weekEndDay = 182
            Case 27
                period = objAnnual.LoadPeriod.Week27
                weekStartDay = 183
                weekEndDay = 189
            Case 28
                period = objAnnual.LoadPeriod.Week28
                weekStartDay = 190
                weekEndDay = 196
            Case 29
                period = objAnnual.LoadPeriod.Week29
                weekStartDay = 197
                weekEndDay = 203
            Case 30
                period = objAnnual.LoadPeriod.Week30
                weekStartDay = 204
                weekEndDay = 210
            Case 31
                period = objAnnual.LoadPeriod.Week31
                weekStartDay = 211
                weekEndDay = 217
            Case 32
                period = objAnnual.LoadPeriod.Week32
                weekStartDay = 218
                weekEndDay = 224
            Case 33
                period = objAnnual.LoadPeriod.Week33
                weekStartDay = 225
                weekEndDay = 231
            Case 34
                period = objAnnual.LoadPeriod.Week34
                weekStartDay = 232
                weekEndDay = 238
            Case 35
                period = objAnnual.LoadPeriod.Week35
                weekStartDay = 239
                weekEndDay = 245
            Case 36
                period = objAnnual.LoadPeriod.Week36
                weekStartDay = 246
                weekEndDay = 252
            Case 37
                period = objAnnual.LoadPeriod.Week37
                weekStartDay = 253
                weekEndDay = 259
            Case 38
                period = objAnnual.LoadPeriod.Week38
                weekStartDay = 260
                weekEndDay = 266
            Case 39
                period = objAnnual.LoadPeriod.Week39
                weekStartDay = 267
                weekEndDay = 273
            Case 40
                period = objAnnual.LoadPeriod.Week40
                weekStartDay = 274
                weekEndDay = 280
            Case 41
                period = objAnnual.LoadPeriod.Week41
                weekStartDay = 281
                weekEndDay = 287
            Case 42
                period = objAnnual.LoadPeriod.Week42
                weekStartDay = 288
                weekEndDay = 294
            Case 43
                period = objAnnual.LoadPeriod.Week43
                weekStartDay = 295
                weekEndDay = 301
            Case 44
                period = objAnnual.LoadPeriod.Week44
                weekStartDay = 302
                weekEndDay = 308
            Case 45
                period = objAnnual.LoadPeriod.Week45
                weekStartDay = 309
                weekEndDay = 315
            Case 46
                period = objAnnual.LoadPeriod.Week46
                weekStartDay = 316
                weekEndDay = 322
            Case 47
                period = objAnnual.LoadPeriod.Week47
                weekStartDay = 323
                weekEndDay = 329
            Case 48
                period = objAnnual.LoadPeriod.Week48
                weekStartDay = 330
                weekEndDay = 336
            Case 49
                period = objAnnual.LoadPeriod.Week49
                weekStartDay = 337
                weekEndDay = 343
            Case 50
                period = objAnnual.LoadPeriod.Week50
                weekStartDay = 344
                weekEndDay = 350
            Case 51
                period = objAnnual.LoadPeriod.Week51
                weekStartDay = 351
                weekEndDay = 357
            Case 52
                period = objAnnual.LoadPeriod.Week52
                weekStartDay = 358
                ' Week 52 ends on day 52*7 = 364, which leaves exactly one day of the 365-day year
                ' for week 53.
                weekEndDay = 364
            Case 53
                period = objAnnual.LoadPeriod.Week53
                ' Because start and end are the same day, calculateSumLoads sums just 24 values
                ' here, indexes 8737 to 8760.
                weekStartDay = 365
                weekEndDay = 365
        End Select
    End Sub

    ''' <summary>
    ''' Adds one zone's period results into the building total. Loads are weighted by Multiplicity,
    ''' while FloorArea is added once per zone as given.
    ''' </summary>
    Friend Sub ALBuildingSummarySum(ByRef _objAnnualSum As objAnnual, ByVal periodZoneResults As objAnnual)
        ' Each field is added to whatever the total already holds, so the total must start at zero
        ' before the first zone is added. Calling this twice with the same zone counts it twice.
        ' For example, Heating 2.5 with Multiplicity 3 adds 7.5.
        With _objAnnualSum
            .Heating = .Heating + (periodZoneResults.Heating * periodZoneResults.Multiplicity)
            .Cooling = .Cooling + (periodZoneResults.Cooling * periodZoneResults.Multiplicity)
            .Humidify = .Humidify + (periodZoneResults.Humidify * periodZoneResults.Multiplicity)
            .Dehumidify = .Dehumidify + (periodZoneResults.Dehumidify * periodZoneResults.Multiplicity)
            .Solar = .Solar + (periodZoneResults.Solar * periodZoneResults.Multiplicity)
            .Lighting = .Lighting + (periodZoneResults.Lighting * periodZoneResults.Multiplicity)
            .Occupancy = .Occupancy + (periodZoneResults.Occupancy * periodZoneResults.Multiplicity)
            .Equipment = .Equipment + (periodZoneResults.Equipment * periodZoneResults.Multiplicity)
            ' Internal is weighted by the same Multiplicity as its three parts, so the building
            ' Internal stays equal to the building Lighting + Equipment + Occupancy whenever it
            ' starts out that way.
            .Internal = .Internal + (periodZoneResults.Internal * periodZoneResults.Multiplicity)
            .FloorArea = .FloorArea + periodZoneResults.FloorArea
        End With
    End Sub

    ''' <summary>
    ''' Decodes the selection: 0 is no output, 1 is zone by zone, 2 is building summary, 3 is both.
    ''' Any other value shows an error, returns False and leaves the three flags untouched. No
    ''' return type is declared, so the Boolean comes back as Object.
    ''' </summary>
    Friend Function ALSetOutputBooleans(ByVal cbxInteger As Integer, ByRef periodOutput As Boolean, ByRef periodZonebyZone As Boolean, ByRef periodBuildingSummary As Boolean)
        ' periodOutput is True exactly when at least one of the two breakdown flags is True. For
        ' example, 3 sets all three flags, and 0 clears all three.
        Select Case cbxInteger
            Case 0
                periodOutput = False
                periodZonebyZone = False
                periodBuildingSummary = False
            Case 1
                periodOutput = True
                periodZonebyZone = True
                periodBuildingSummary = False
            Case 2
                periodOutput = True
                periodZonebyZone = False
                periodBuildingSummary = True
            Case 3
                periodOutput = True
                periodZonebyZone = True
                periodBuildingSummary = True
            Case Else
                ' The message box is modal, so this helper blocks until the user dismisses it and
                ' can only run where a UI is available.
                MessageBox.Show(RM.GetString("AL_cbxSelectionIssueError"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' This early return skips the Return True below, so False always means the flags
                ' were not written.
                Return False
        End Select
        ' Reached only from cases 0 to 3. A selection of 0 also returns True, so True means
        ' "decoded", not "output wanted".
        Return True
    End Function

    ''' <summary>
    ''' This is the inverse of ALSetMonthlyPeriod for a 365-day year. It returns -1 for any day
    ''' outside 1 to 365.
    ''' </summary>
    Friend Function ALGetMonthInteger(ByVal day As Integer)
        ' Each range matches the start and end days in ALSetMonthlyPeriod. For example, day 60
        ' gives 3 and day 59 gives 2.
        Select Case day
            Case 1 To 31
                Return 1
            Case 32 To 59
                Return 2
            Case 60 To 90
                Return 3
            Case 91 To 120
                Return 4
            Case 121 To 151
                Return 5
            Case 152 To 181
                Return 6
            Case 182 To 212
                Return 7
            Case 213 To 243
                Return 8
            Case 244 To 273
                Return 9
            Case 274 To 304
                Return 10
            Case 305 To 334
                Return 11
            Case 335 To 365
                Return 12
            Case Else
                ' Passing -1 on to ALSetMonthlyPeriod matches no case, so that call leaves the
                ' period and both days as they were.
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' Uses the same index meaning as ALSetOutputBooleans. Other values give an empty string.
    ''' </summary>
    Friend Function ALGetCbxString(ByVal cbxInteger As Integer)
        ' The indexes 0 to 3 must stay in the same order as the cases in ALSetOutputBooleans, or
        ' the label shown will not match the flags that are set.
        Select Case cbxInteger
            Case 0
                Return RM.GetString("pnlTSDAnnualLoads_cbxNoOutput")
            Case 1
                Return RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown")
            Case 2
                Return RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown")
            Case 3
                Return RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown")
            Case Else
                ' The result has no declared type, so this empty string and the looked-up text
                ' both come back as Object.
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The first hour of firstDay is index firstDay*24-23 and the last hour of lastday is
    ''' lastday*24. For example, days 32 to 59 sum indexes 745 to 1416. Index 0 is never read, and a
    ''' day beyond the array length makes the access throw.
    ''' </summary>
    Friend Function calculateSumLoads(ByVal array As System.Array, ByVal firstDay As Integer, ByVal lastday As Integer)
        ' A Double accumulator is used so that the many hourly values add up without integer
        ' truncation before the divide.
        Dim totalLoad As Double = 0
        ' Both loop bounds are worked out once, before the first pass. If firstDay is greater than
        ' lastday, the loop runs zero times and the result is 0. Day 1 alone gives indexes 1 to
        ' 24.
        For i As Integer = ((firstDay * 24) - 23) To (lastday * 24)
            ' Each element is read from the untyped System.Array and added as a number, so the
            ' array must hold numeric values at every index in the range.
            totalLoad += array(i)
        Next
        ' Totals are returned divided by 1000, so every load stored in objAnnual is on that scale.
        totalLoad = totalLoad / 1000
        ' The function declares no return type, so the Double comes back boxed as Object and is
        ' converted again when it is assigned to an objAnnual field.
        Return totalLoad
    End Function

End Module
