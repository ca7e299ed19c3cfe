''' <summary>
''' Adaptive overheating assessment: the daily comfort temperatures from the model's weather, the
''' three overheating criteria of each zone over the summer (1 May to 30 September, days 121 to
''' 273), and the domestic criteria (naturally ventilated: criterion 1 over 40 hours fails, bedrooms
''' also fail with operative temperature of 26 or more in over 1% of their night hours, 22:00 to
''' 07:00; mechanically ventilated: 26 or more in over 3% of occupied hours fails).
''' </summary>
Module TM52Mod

    Public Enum OverheatingAnalysisType As Integer
        TM52 = 0
        PSPB = 1
        BB101_2016 = 2
        DomOverheat = 3
    End Enum

    Private Const FirstSummerDay As Integer = 121
    Private Const LastSummerDay As Integer = 273

    ''' <summary>
    ''' Fills maxTemps(day - 1) with the highest acceptable temperature of each day up to the end of
    ''' the summer and weatherRows with one objDFESAdaptiveTemp a summer day. The running mean of
    ''' the daily mean outdoor temperature starts on day 8 from the seven days before it (weights 1, 0.8, 0.6, 0.5, 0.4,
    ''' 0.3, 0.2 over 3.8), then is 0.2 of yesterday's mean plus 0.8 of yesterday's running mean.
    ''' Comfort is 0.33 of the running mean plus 18.8; the category (0 I, 1 II, 2 III; none taken
    ''' as II) adds 2, 3 or 4 for the maximum, and the upper limit is 4 above that.
    ''' </summary>
    Public Sub calculateTM52WeatherData(ByVal tbdDoc As TBD.TBDDocument, ByVal category As Integer, ByRef categoryName As String,
                                        ByRef maxTemps() As Single, ByRef weatherRows As Collection, ByRef weatherName As String,
                                        ByVal type As OverheatingAnalysisType)
        If category < 0 Or category > 2 Then category = 1
        Dim categoryKeys() As String = {"DFES_CategoryI", "DFES_CategoryII", "DFES_CategoryIII"}
        categoryName = reportGlobals.RM.GetString(categoryKeys(category))

        Dim weather As TBD.WeatherYear = tbdDoc.Building.GetWeatherYear()
        If weather Is Nothing Then Throw New Exception("The source TBD file does not contain any weather.")
        weatherName = weather.name

        Dim hourlyDryBulb(8759) As Double
        For day As Integer = 1 To 365
            Dim weatherDay = weather.weatherDays(day)
            For h As Integer = 1 To 24
                hourlyDryBulb((day - 1) * 24 + h - 1) = weatherDay.dryBulb(h)
            Next
        Next

        ' The data library's adaptive weather: daily means, running means seeded on day 8 and
        ' comfort temperatures, up to the end of the summer.
        Dim adaptive = Global.CYDAFEN.ReportGenerator.Data.CalculationClasses.WeatherCalculations.CalculateAdaptiveWeatherDataFromDryBulb(hourlyDryBulb, False, False)
        For i As Integer = 7 To adaptive.ComfortTemp.Length - 1
            maxTemps(i) = CSng(adaptive.ComfortTemp(i) + category + 2)
            If i + 1 >= FirstSummerDay And i + 1 <= LastSummerDay Then
                weatherRows.Add(New objDFESAdaptiveTemp With {
                    .Day = New Date(2001, 1, 1).AddDays(i).ToString("dd MMM"),
                    .theta_ed = CSng(adaptive.AvgDryBulb(i)),
                    .theta_rm = CSng(adaptive.RunningMeanTemp(i)),
                    .theta_comf = CSng(adaptive.ComfortTemp(i)),
                    .theta_max = maxTemps(i),
                    .theta_upp = maxTemps(i) + 4})
            End If
        Next
    End Sub

    ''' <summary>
    ''' Criterion 1: occupied summer hours at least 1 K (rounded) over the maximum, limited to 3% of
    ''' the occupied summer hours (40 hours for the school and 2016 types); criterion 2: the
    ''' day's sum of those excesses up to 3 K, at most 6 on any day; criterion 3: no occupied hour 4 K
    ''' or more over. Two of three pass; the 2016 type needs criterion 1 and one other.
    ''' </summary>
    Public Sub calculateTM52Results(ByRef rows As Dictionary(Of String, ObjDFES), ByRef loads As Dictionary(Of String, DFESLoadsStorage),
                                    ByVal maxTemps() As Single, ByRef progress As Double, ByVal zoneNames As List(Of String),
                                    ByVal type As OverheatingAnalysisType, ByVal dayByDay As Boolean, ByRef dayRows As Collection,
                                    ByVal worker As ComponentModel.BackgroundWorker)
        For Each kvp In loads
            Dim storage As DFESLoadsStorage = kvp.Value
            Dim row As ObjDFES = rows(kvp.Key)
            storage.calculateDeltaTArray(maxTemps)
            For day As Integer = FirstSummerDay To LastSummerDay
                Dim occupied = storage.DayOccupiedArray(day)
                Dim deltas = storage.DayDeltaTArray(day)
                Dim temps = storage.DayResultantArray(day)
                Dim dayRow As New ObjDFES With {.ZoneName = row.ZoneName, .WindSpeed = row.WindSpeed, .Day = day,
                                                .ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1}
                For h As Integer = 1 To 24
                    If occupied(h) Then
                        dayRow.OccSummerHours += 1
                        If deltas(h) >= 1 Then dayRow.C1Hours += 1
                        If deltas(h) >= 1 And deltas(h) <= 3 Then dayRow.C2WeightedExceed += deltas(h)
                        If deltas(h) >= 4 Then dayRow.C3HoursExceed += 1
                        dayRow.PeakOperativeTemp = Math.Max(dayRow.PeakOperativeTemp, temps(h))
                    End If
                Next
                row.OccSummerHours += dayRow.OccSummerHours
                row.C1Hours += dayRow.C1Hours
                row.C2WeightedExceed = Math.Max(row.C2WeightedExceed, dayRow.C2WeightedExceed)
                row.C3HoursExceed += dayRow.C3HoursExceed
                row.PeakOperativeTemp = Math.Max(row.PeakOperativeTemp, dayRow.PeakOperativeTemp)
                If dayByDay Then dayRows.Add(dayRow)
            Next
            row.ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1
            row.MaxExceedHours = If(type = OverheatingAnalysisType.TM52, CInt(Math.Floor(row.OccSummerHours * 0.03)), 40)
            Dim c1 As Boolean = row.C1Hours <= row.MaxExceedHours
            Dim c2 As Boolean = row.C2WeightedExceed <= 6
            Dim c3 As Boolean = row.C3HoursExceed = 0
            If type = OverheatingAnalysisType.BB101_2016 Then
                row.HasPassed = c1 And (c2 Or c3)
            Else
                row.HasPassed = (If(c1, 1, 0) + If(c2, 1, 0) + If(c3, 1, 0)) >= 2
            End If
            reportGlobals.reportProgressFromMods(progress, loads.Count, 30, worker)
        Next
    End Sub

    ''' <summary>
    ''' Criterion 1 as in calculateTM52Results with a fixed limit of 40 hours, and for bedrooms the
    ''' night test: hours from 22:00 to 07:00 at 26 or more, limited to 1% of the night occupied
    ''' hours over the year. A bedroom not occupied for all 3285 night hours is set up incorrectly.
    ''' </summary>
    Public Sub calculateDomOverheatingNatVentResults(ByRef rows As Dictionary(Of String, ObjDFES), ByRef loads As Dictionary(Of String, DFESLoadsStorage),
                                                     ByVal maxTemps() As Single, ByRef progress As Double, ByVal zoneNames As List(Of String),
                                                     ByVal dayByDay As Boolean, ByRef dayRows As Collection, ByVal worker As ComponentModel.BackgroundWorker)
        For Each kvp In rows
            Dim row As ObjDFES = kvp.Value
            Dim storage As DFESLoadsStorage = loads(kvp.Key)
            storage.calculateDeltaTArray(maxTemps)
            For day As Integer = 1 To 365
                Dim occupied = storage.DayOccupiedArray(day)
                Dim temps = storage.DayResultantArray(day)
                Dim deltas = storage.DayDeltaTArray(day)
                Dim summer As Boolean = day >= FirstSummerDay And day <= LastSummerDay
                Dim dayRow As New ObjDFES With {.ZoneName = row.ZoneName, .WindSpeed = row.WindSpeed, .Day = day, .RoomUse = row.RoomUse,
                                                .IsBedroom = row.IsBedroom, .ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1}
                For h As Integer = 1 To 24
                    Dim night As Boolean = h <= 7 Or h >= 23
                    If occupied(h) Then
                        If summer Then
                            dayRow.OccSummerHours += 1
                            If deltas(h) >= 1 Then dayRow.C1Hours += 1
                        End If
                        dayRow.PeakOperativeTemp = Math.Max(dayRow.PeakOperativeTemp, temps(h))
                    End If
                    If row.IsBedroom And night Then
                        If occupied(h) Then dayRow.BedroomNightOccupancy += 1
                        If temps(h) >= 26 Then dayRow.BedroomHoursOverLimitingValue += 1
                    End If
                Next
                row.OccSummerHours += dayRow.OccSummerHours
                row.C1Hours += dayRow.C1Hours
                row.BedroomNightOccupancy += dayRow.BedroomNightOccupancy
                row.BedroomHoursOverLimitingValue += dayRow.BedroomHoursOverLimitingValue
                row.PeakOperativeTemp = Math.Max(row.PeakOperativeTemp, dayRow.PeakOperativeTemp)
                If dayByDay Then dayRows.Add(dayRow)
            Next
            row.ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1
            row.MaxExceedHours = 40
            row.BedroomLimitingHours = CInt(Math.Floor(row.BedroomNightOccupancy * 0.01))
            row.IncorrectZoneSetup = row.IsBedroom And row.BedroomNightOccupancy <> 3285
            row.HasPassed = row.C1Hours <= row.MaxExceedHours And
                (Not row.IsBedroom OrElse row.BedroomHoursOverLimitingValue <= row.BedroomLimitingHours)
            reportGlobals.reportProgressFromMods(progress, rows.Count, 4, worker)
        Next
    End Sub

    Public Sub calculateDomOverheatingMechVentResults(ByRef rows As Dictionary(Of String, objDomOverheatMechVent), ByRef loads As Dictionary(Of String, DFESLoadsStorage),
                                                      ByRef progress As Double, ByVal zoneNames As List(Of String),
                                                      ByVal dayByDay As Boolean, ByRef dayRows As Collection, ByVal worker As ComponentModel.BackgroundWorker)
        For Each kvp In rows
            Dim row As objDomOverheatMechVent = kvp.Value
            Dim storage As DFESLoadsStorage = loads(kvp.Key)
            For day As Integer = 1 To 365
                Dim occupied = storage.DayOccupiedArray(day)
                Dim temps = storage.DayResultantArray(day)
                Dim dayRow As New objDomOverheatMechVent With {.ZoneName = row.ZoneName, .WindSpeed = row.WindSpeed, .Day = day, .RoomUse = row.RoomUse,
                                                              .IsBedroom = row.IsBedroom, .ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1}
                For h As Integer = 1 To 24
                    If occupied(h) Then
                        dayRow.TotalOccHours += 1
                        If temps(h) >= 26 Then dayRow.HoursOver26 += 1
                        dayRow.PeakOperativeTemp = Math.Max(dayRow.PeakOperativeTemp, temps(h))
                    End If
                Next
                row.TotalOccHours += dayRow.TotalOccHours
                row.HoursOver26 += dayRow.HoursOver26
                row.PeakOperativeTemp = Math.Max(row.PeakOperativeTemp, dayRow.PeakOperativeTemp)
                If dayByDay Then dayRows.Add(dayRow)
            Next
            row.ZoneOrderInteger = zoneNames.IndexOf(row.ZoneName) + 1
            row.MaxExceedHours = CInt(Math.Floor(row.TotalOccHours * 0.03))
            row.IncorrectZoneSetup = row.TotalOccHours = 0
            row.HasPassed = row.HoursOver26 <= row.MaxExceedHours
            reportGlobals.reportProgressFromMods(progress, rows.Count, 4, worker)
        Next
    End Sub

    ''' <summary>
    ''' The room use chosen in the panel (0 bedroom, 1 living room/kitchen, 2 other) as shown in the
    ''' report; isBedroom is set for a bedroom.
    ''' </summary>
    Public Function setDomOverheatRoomUseString(ByVal roomUse As Integer, ByRef isBedroom As Boolean) As String
        isBedroom = roomUse = 0
        Select Case roomUse
            Case 0 : Return reportGlobals.RM.GetString("pnlDomOverheat_Bedroom")
            Case 1 : Return reportGlobals.RM.GetString("pnlDomOverheat_LR_Kitchen")
            Case Else : Return reportGlobals.RM.GetString("pnlDomOverheat_Other")
        End Select
    End Function

End Module
