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
    ''' Writes results.tsd (days 1-365, all zones in one zone group) and its model.tbd (a weekday and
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
                      <zoneGroup name="All" zones=<%= String.Join(" ", zones.Select(Function(z, i) i + 1)) %>/>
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
        CType(panel.Controls.Find("cmbTM59Version", True).Single(), Windows.Forms.ComboBox).SelectedIndex = 1
        Assert.True(panel.IsValid())

        text = Generate(host, ReportType.DomesticOverheating_2017, tsdPath)

        Assert.Equal({"Bedroom", "1377", "40", "0", "0", "Pass"}, {1, 3, 4, 5, 6, 11}.Select(Function(c) Rows(text, "ObjTM59NatVent")(0)(c)))
        Assert.Equal({"Flat 2 living room", "64", "2142", "2142", "Fail"}, {0, 5, 6, 7, 12}.Select(Function(c) Rows(text, "ObjTM59MechVent")(0)(c)))
        Assert.Contains("SpecVersion=""2026""", File.ReadAllText(Path.Combine(Path.GetDirectoryName(tsdPath.Replace("\", "/")), "Report XMLs", "resultsDomOv2.xml")))
    End Sub

End Class
