''' <summary>
''' The overheating and comfort reports on whole-year results the tests write (WriteResults): each
''' zone's air and radiant temperature, occupancy and solar gain are 24 hourly values repeated every
''' day, and the weather is 15 °C at every hour. So the running mean outdoor temperature is 15 °C,
''' the comfort temperature 0.33 x 15 + 18.8 = 23.75 °C and the category II maximum 26.75 °C: an
''' occupied hour exceeds it by 1 K (rounded) from 27.25 °C, by 2 K from 28.25 °C.
''' </summary>
Public Class OverheatingTests

    Private Shared ReadOnly Night As String = Hours(1, 0, 1, 2, 3, 4, 5, 6, 7, 23, 24)
    Private Shared ReadOnly Day As String = Hours(1, 0, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22)
    Private Shared ReadOnly SchoolDay As String = Hours(1, 0, 9, 10, 11, 12, 13, 14, 15, 16)

    ''' <summary>
    ''' An office at 29 °C whenever occupied (08:00-16:00) with 1000 W of sun from 10:00 to 16:00,
    ''' and a meeting room at 25 °C but 27.5 °C from 14:00 to 16:00 with 500 W of sun.
    ''' </summary>
    Private Shared Function WriteSchool(weather As String) As String
        Return WriteResults(weather, ("Office", Hours(29, 20, 9, 10, 11, 12, 13, 14, 15, 16), SchoolDay, Hours(1000, 0, 11, 12, 13, 14, 15, 16)),
                                     ("Meeting room", Hours(27.5, 25, 15, 16), SchoolDay, Hours(500, 0, 11, 12, 13, 14, 15, 16)))
    End Function

    ''' <summary>24 hourly values: value at the given hours (hour h ends at h:00), otherwise elsewhere.</summary>
    Private Shared Function Hours(value As Double, otherwise As Double, ParamArray hoursOn As Integer()) As String
        Return String.Join(" ", Enumerable.Range(1, 24).Select(Function(h) If(hoursOn.Contains(h), value, otherwise)))
    End Function

    ''' <summary>
    ''' Writes results.tsd (days 1-365, zones in no zone group) and its model.tbd (a weekday and
    ''' weekend calendar from day 1, zones with a 4 m facade and an office activity) to a new folder.
    ''' Occupied hours hold a person (75 W).
    ''' </summary>
    Private Shared Function WriteResults(weather As String, ParamArray zones As (Name As String, Temps As String, Occupied As String, Solar As String)()) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "cydafen-oh-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim tbd = <tbd><building name="Test" externalPollutant="400">
                           <weatherYear name=<%= weather %>><day dryBulb=<%= Hours(15, 15) %> humidity=<%= Hours(50, 50) %>/></weatherYear>
                           <calendar name="standard" days="Weekday Weekday Weekday Weekday Weekday Weekend Weekend">
                               <dayType name="Weekday"/><dayType name="Weekend"/>
                           </calendar>
                           <%= zones.Select(Function(z, i) <zone name=<%= z.Name %> GUID=<%= ZoneGuid(i) %> number=<%= i + 1 %> floorArea="20" volume="50"
                                                                facadeLength="4" daylightFactor="2" external="0" output="1">
                                                                <internalCondition name="Office" dayTypes="Weekday Weekend"><internalGain activityID="1005"/></internalCondition>
                                                            </zone>) %>
                       </building></tbd>
        tbd.Save(Path.Combine(dir, "model.tbd"))
        Dim tsd = <tsd buildingPath="model.tbd" firstDay="1" lastDay="365">
                      <building><result array="2" values=<%= Hours(15, 15) %>/></building>
                      <%= zones.Select(Function(z, i) <zone name=<%= z.Name %> GUID=<%= ZoneGuid(i) %> floorArea="20" volume="50">
                                                          <result array="dryBulbTemp" values=<%= z.Temps %>/>
                                                          <result array="MRTTemp" values=<%= z.Temps %>/>
                                                          <result array="occupantSensibleGain" values=<%= z.Occupied.Replace("1", "75") %>/>
                                                          <result array="zonOccPeople" values=<%= z.Occupied %>/>
                                                          <result array="solarGain" values=<%= z.Solar %>/>
                                                      </zone>) %>
                  </tsd>
        tsd.Save(Path.Combine(dir, "results.tsd"))
        Return Path.Combine(dir, "results.tsd").Replace("/", "\")
    End Function

    Private Shared Function ZoneGuid(index As Integer) As String
        Return "00000000-0000-4000-8000-00000000000" & (index + 1)
    End Function

    ''' <summary>The rows of a data set in a report's text, each split at its tabs.</summary>
    Private Shared Function Rows(text As String, dataSet As String) As String()()
        Dim lines = text.Split({vbLf}, StringSplitOptions.None)
        Return lines.Skip(Array.IndexOf(lines, "[" & dataSet & "]") + 1).TakeWhile(Function(l) l <> "" AndAlso Not l.StartsWith("[")).
            Select(Function(l) l.Split(vbTab)).ToArray()
    End Function

    ''' <summary>
    ''' A bedroom at 27 °C for the two night hours before midnight (20 °C otherwise) and two living
    ''' rooms at 27 °C all day (occupied 08:00-22:00), the second one mechanically ventilated.
    ''' 2017: the bedroom fails criterion b with 2 x 365 = 730 night hours at 26 °C or more against
    ''' 1% of its 3285 night hours (32), though no hour is 1 K over the maximum; the naturally
    ''' ventilated living room passes; the mechanically ventilated one fails with all its 14 x 365 =
    ''' 5110 occupied hours at 26 °C or more (3%: 153). Then the panel, filled from the settings the
    ''' 2017 run saved beside the results, is switched to 2026: its bedroom test takes the mean of
    ''' each night, about 21.6 °C, against 27 °C, so the bedroom passes; the mechanically ventilated
    ''' room counts summer hours only, 14 x 153 = 2142 over a limit of 64.
    ''' </summary>
    <Fact>
    Public Sub DomesticOverheatingFailsTheBedroomOnItsNightHoursIn2017AndPassesItOnItsNightMeansIn2026()
        Dim tsdPath = WriteResults("London TRY", ("Bedroom", Hours(27, 20, 23, 24), Night, Hours(0, 0)),
                                   ("Living room", Hours(27, 27), Day, Hours(0, 0)), ("Flat 2 living room", Hours(27, 27), Day, Hours(0, 0)))
        Dim host As New frmHost()
        Dim model = {(0, 0), (1, 0), (1, 1)}.Select(Function(z, i) New pnlDomOverheat.ZoneItem With {
            .name = {"Bedroom", "Living room", "Flat 2 living room"}(i), .guid = ZoneGuid(i), .roomUseInt = z.Item1, .systemTypeInt = z.Item2, .export = True})
        reportGlobals.args = New pnlDomOverheatArgClass With {.model = model.ToDictionary(Function(z) z.guid), .selectedCatInt = 1, .Version = "2017"}

        Dim text = Generate(host, ReportType.DomesticOverheating_2017, tsdPath)

        Dim natVent = Rows(text, "CYDAFEN_ReportGenerator_ObjDFESNatVent")
        Assert.Equal({"Bedroom", "1377", "40", "0", "Fail", "3285", "32", "730"}, {0, 1, 2, 3, 8, 15, 16, 17}.Select(Function(c) natVent(0)(c)))
        Assert.Equal({"Living room", "2142", "0", "Pass"}, {0, 1, 3, 8}.Select(Function(c) natVent(1)(c)))
        Assert.Equal({"Flat 2 living room", "Fail", "153", "5110", "5110"}, {0, 2, 4, 5, 6}.Select(Function(c) Rows(text, "CYDAFEN_ReportGenerator_objDomOverheatMechVent")(0)(c)))

        Dim panel As New pnlDomOverheat()
        Assert.True(panel.Populate(New List(Of String) From {tsdPath}))
        CType(panel.Controls.Find("cmbTM59Version", True).Single(), ComboBox).SelectedIndex = 1
        Assert.True(panel.IsValid())

        text = Generate(host, ReportType.DomesticOverheating_2017, tsdPath)

        Assert.Equal({"Bedroom", "1377", "40", "0", "0", "Pass"}, {1, 3, 4, 5, 6, 11}.Select(Function(c) Rows(text, "ObjTM59NatVent")(0)(c)))
        Assert.Equal({"Flat 2 living room", "64", "2142", "2142", "Fail"}, {0, 5, 6, 7, 12}.Select(Function(c) Rows(text, "ObjTM59MechVent")(0)(c)))
        Assert.Contains("SpecVersion=""2026""", File.ReadAllText(Path.Combine(Path.GetDirectoryName(tsdPath.Replace("\", "/")), "Report XMLs", "resultsDomOv2.xml")))
    End Sub

    ''' <summary>
    ''' TM52 over the 8 x 153 = 1224 occupied summer hours: the office is 2 K over in all of them
    ''' (criterion 1: 1224 against 3%, 36) and 16 K a day (criterion 2: at most 6), so it fails; the
    ''' meeting room is 1 K over in 306 hours but only 2 K a day and never 4 K over, so it passes two
    ''' criteria of three. Shown in the viewer.
    ''' </summary>
    <Fact>
    Public Sub TM52ReportPassesAZoneOnTwoCriteriaOfThree()
        Dim tsdPath = WriteSchool("London TRY")
        Dim host As New frmHost()
        Dim panel As New pnlDFES()
        Assert.True(panel.Populate(New List(Of String) From {tsdPath}))
        For Each zone In panel.model.Single().zones.Values
            zone.export = True
        Next
        panel.selectedCategory = 1
        reportGlobals.optionsPanel = panel

        Dim rows = Me.Rows(Generate(host, ReportType.DFES, tsdPath, OutputType.View), "CYDAFEN_ReportGenerator_ObjDFES")

        Assert.Equal({"Office", "1224", "36", "1224", "16", "0", "Fail"}, rows(0).Take(5).Concat({rows(0)(5), rows(0)(8)}))
        Assert.Equal({"Meeting room", "1224", "36", "306", "2", "0", "Pass"}, rows(1).Take(5).Concat({rows(1)(5), rows(1)(8)}))
    End Sub

    ''' <summary>
    ''' BB101 (2016) limits criterion 1 to 40 hours and requires it: the meeting room, 1 K over in
    ''' 306 hours, fails though it passes criteria 2 and 3. Its weather must be a design summer year.
    ''' </summary>
    <Fact>
    Public Sub BB101Of2016FailsAZoneOnCriterion1Alone()
        Dim tsdPath = WriteSchool("London_DSY1_2020High50")
        Dim host As New frmHost()
        Dim panel As New pnlBB101_2016()
        Assert.True(panel.Populate(New List(Of String) From {tsdPath}))
        For Each zone In panel.model.Single().zones.Values
            zone.export = True
        Next
        reportGlobals.args = New pnlBB101_2016ArgClass With {.model = panel.model, .buildingCatIndex = 1, .outputOverheatingData = True}

        Dim rows = Me.Rows(Generate(host, ReportType.BB101_2016, tsdPath), "CYDAFEN_ReportGenerator_ObjDFES")

        Assert.Equal({"Meeting room", "1224", "40", "306", "2", "0", "Fail"}, rows(1).Take(5).Concat({rows(1)(5), rows(1)(8)}))
    End Sub

    ''' <summary>
    ''' BB101 (2006) over the weekday school hours of May to September (09:00-15:30, the last half
    ''' hour counted half; 109 weekdays): the office, 14 K above the 15 °C outside on average and
    ''' 6.5 x 109 = 708.5 hours above 28 °C, fails; the meeting room is 75 / 7 = 10.71 K above on
    ''' average but peaks at 27.5 °C and is never above 28 °C, so it passes two criteria of three.
    ''' Written as an Excel file; the zones are in no zone group.
    ''' </summary>
    <Fact>
    Public Sub BB101ReportPassesAZoneOnTwoCriteriaOfThree()
        Dim tsdPath = WriteSchool("London TRY")
        Dim host As New frmHost()
        Dim panel As New pnlBB101()
        Assert.True(panel.Populate(New List(Of String) From {tsdPath}))
        For Each zone In panel.model.Single().zones.Values
            zone.export = True
        Next
        reportGlobals.optionsPanel = panel

        Dim rows = Me.Rows(Generate(host, ReportType.BB101, tsdPath, OutputType.XLS), "CYDAFEN_ReportGenerator_objFrequency")

        Assert.Equal({"Office", "14.00", "29.00", "708.5", "Fail"}, {0, 3, 4, 7, 8}.Select(Function(c) rows(0)(c)))
        Assert.Equal({"Meeting room", "10.71", "27.50", "0", "Pass"}, {0, 3, 4, 7, 8}.Select(Function(c) rows(1)(c)))
    End Sub

    ''' <summary>
    ''' The solar gain check sums each zone's solar gain from 1 April to 30 September (183 days) and
    ''' compares it with the limit of its 4 m facade on the London test reference year, 4 x 261.73 =
    ''' 1046.92 kWh: the office, 183 x 6 kWh = 1098 kWh, is 4.88% over it, the meeting room, 549 kWh,
    ''' 47.56% under. The weather must be one of the regulations' test reference years.
    ''' </summary>
    <Fact>
    Public Sub SolarGainCheckComparesEachZoneWithTheLimitOfItsFacade()
        Dim tsdPath = WriteSchool("London TRY")
        Dim host As New frmHost()
        Assert.True(New pnlCriterion3().IsValid())

        Dim rows = Me.Rows(Generate(host, ReportType.UKBRSolarCheck, tsdPath), "CYDAFEN_ReportGenerator_objSolarGain")

        Assert.Equal({"Office", "1098", "1046.92", "False", "4.88"}, {0, 5, 6, 7, 8}.Select(Function(c) If(c = 8, Math.Round(CDbl(rows(0)(c)), 2).ToString(), rows(0)(c))))
        Assert.Equal({"Meeting room", "549", "1046.92", "True", "-47.56"}, {0, 5, 6, 7, 8}.Select(Function(c) If(c = 8, Math.Round(CDbl(rows(1)(c)), 2).ToString(), rows(1)(c))))
    End Sub

End Class
