''' <summary>
''' The zone loads reports (annual, peak, percentile, frequency, zone load breakdown), generated
''' through frmHost.ForceGenerate from results the tests write. Every day of the year repeats:
''' the Bedroom is heated 100, 200, ... 600 W in hours 1-6 (2.1 kWh a day) and cooled 2000 W in
''' hours 13-16 (8 kWh a day); the Living room/Kitchen is heated 500 W all day (12 kWh a day).
''' </summary>
Public Class ZoneLoadsTests

    Private Const Bedroom = "8f0c2a51-3a6e-4d0b-9b7e-1c2d3e4f5a61", Living = "8f0c2a51-3a6e-4d0b-9b7e-1c2d3e4f5a62"

    ''' <summary>Results of the two zones over days 1-365 (loads times scale) beside a copy of the sample house.tbd.</summary>
    Private Shared Function WriteResults(name As String, Optional scale As Double = 1, Optional dir As String = Nothing) As String
        If dir Is Nothing Then dir = Path.GetDirectoryName(CopySamples().Replace("\", "/"))
        Dim hours = Function(value As Func(Of Integer, Double)) String.Join(" ", Enumerable.Range(0, 24).Select(value))
        File.WriteAllText(Path.Combine(dir, name),
            <tsd buildingPath="house.tbd" firstDay="1" lastDay="365">
                <building/>
                <zoneGroup name="House" zones="1 2"/>
                <zone name="Bedroom" GUID=<%= Bedroom %> floorArea="12.5" volume="31.25">
                    <result array="heatingLoad" values=<%= hours(Function(h) If(h < 6, 100 * (h + 1) * scale, 0)) %>/>
                    <result array="coolingLoad" values=<%= hours(Function(h) If(h >= 12 AndAlso h < 16, 2000 * scale, 0)) %>/>
                    <result array="dryBulbTemp" values=<%= hours(Function(h) 17 + 2 * (h \ 6)) %>/>
                </zone>
                <zone name="Living room/Kitchen" GUID=<%= Living %> floorArea="28" volume="70">
                    <result array="heatingLoad" values=<%= hours(Function(h) 500 * scale) %>/>
                    <result array="dryBulbTemp" values=<%= hours(Function(h) 18) %>/>
                </zone>
            </tsd>.ToString())
        Return Path.Combine(dir, name).Replace("/", "\")
    End Function

    ''' <summary>Saved panel settings, read by the panel's Populate from "Report XMLs" beside the results.</summary>
    Private Shared Sub SaveSettings(Of T)(tsd As String, suffix As String, settings As T)
        Dim dir = Path.Combine(Path.GetDirectoryName(tsd.Replace("\", "/")), "Report XMLs")
        Directory.CreateDirectory(dir)
        Using writer As New StreamWriter(Path.Combine(dir, Path.GetFileNameWithoutExtension(tsd.Replace("\", "/")) & suffix))
            Call New Xml.Serialization.XmlSerializer(GetType(T)).Serialize(writer, settings)
        End Using
    End Sub

    ''' <summary>The whole text of the last report (its parameters, "name = value", then its data sets).</summary>
    Private Shared reportText As String

    ''' <summary>The rows (tab-separated values) of the report's data set, from the file written or the viewer's text.</summary>
    Private Shared Function Rows(type As ReportType, outType As OutputType, dataSet As String, ParamArray files As String()) As List(Of String())
        Dim output = Path.Combine(Path.GetDirectoryName(files(0).Replace("\", "/")), If(outType = OutputType.XLS, "report.xlsx", "report.pdf"))
        Dim host As New frmHost()
        ' The viewer is filled on the shown wizard when the run completes, on this thread.
        If outType = OutputType.View Then
            Threading.SynchronizationContext.SetSynchronizationContext(New Windows.Forms.WindowsFormsSynchronizationContext())
            host.Show()
        End If
        host.SetFilesList(files.ToList())
        host.ForceGenerate(type, output, outType)
        Dim text As String = Nothing
        Dim waited = Stopwatch.StartNew()
        While text Is Nothing AndAlso waited.Elapsed.TotalSeconds < 60
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
            Try
                If outType = OutputType.View Then
                    If reportGlobals.ReportViewer.Controls(0).Text.Contains("[" & dataSet & "]") Then text = reportGlobals.ReportViewer.Controls(0).Text
                ElseIf File.Exists(output) Then
                    text = File.ReadAllText(output)
                End If
            Catch ex As IOException
            End Try
        End While
        If outType = OutputType.View Then
            ' Later reports get a viewer not yet shown, as each Launch of the wizard does.
            host.Close()
            reportGlobals.main = New pnlMain()
            Threading.SynchronizationContext.SetSynchronizationContext(Nothing)
        End If
        Assert.NotNull(text)
        reportText = text
        Dim lines = text.Replace(vbCr, "").Split(vbLf).ToList()
        Return lines.Skip(lines.IndexOf("[" & dataSet & "]") + 1).TakeWhile(Function(l) l <> "" AndAlso Not l.StartsWith("[")).Select(Function(l) l.Split(vbTab)).ToList()
    End Function

    ''' <summary>The panel as the options page leaves it: filled from the files, with every zone of each file chosen.</summary>
    Private Shared Sub UsePanelWithAllZones(panel As Object, type As ReportType, files As String())
        reportGlobals.TypeField = type
        Assert.True(panel.Populate(files.ToList()))
        For Each model In panel.model
            For Each zone In model.zones.Values
                zone.export = True
            Next
        Next
        reportGlobals.optionsPanel = panel
    End Sub

    ''' <summary>The panel filled from the results and its saved settings, passed by its own check.</summary>
    Private Shared Sub UsePanelWithSavedSettings(panel As Object, type As ReportType, tsd As String)
        reportGlobals.TypeField = type
        Assert.True(panel.Populate(New List(Of String) From {tsd}))
        Assert.True(panel.IsValid())
        reportGlobals.optionsPanel = panel
    End Sub

    ''' <summary>A year of each zone: Bedroom 2.1 x 365 = 766.5 kWh heating and 8 x 365 = 2920 kWh cooling, Living room 12 x 365 = 4380 kWh (in MWh).</summary>
    <Fact>
    Public Sub AnnualLoadsAreTheYearsSumsOfTheHourlyLoads()
        Dim tsd = WriteResults("a.tsd")
        UsePanelWithAllZones(New pnlTSDAnnualLoads(ReportType.AnnualLoads), ReportType.AnnualLoads, {tsd})

        Dim annual = Rows(ReportType.AnnualLoads, OutputType.PDF, "CYDAFEN_ReportGenerator_objAnnual", tsd)

        Assert.Equal({"Bedroom|0.7665|2.92", "Living room/Kitchen|4.38|0"}, annual.Select(Function(r) $"{r(0)}|{Math.Round(CDbl(r(9)), 6)}|{Math.Round(CDbl(r(10)), 6)}"))
    End Sub

    ''' <summary>Two results files, the second with twice the loads, side by side in kWh.</summary>
    <Fact>
    Public Sub AnnualLoadsComparisonListsEachFilesZones()
        Dim a = WriteResults("a.tsd")
        Dim b = WriteResults("b.tsd", 2, Path.GetDirectoryName(a.Replace("\", "/")))
        UsePanelWithAllZones(New pnlTSDAnnualLoads(ReportType.AnnualLoadsComparison), ReportType.AnnualLoadsComparison, {a, b})

        Dim annual = Rows(ReportType.AnnualLoadsComparison, OutputType.XLS, "CYDAFEN_ReportGenerator_objAnnual", a, b)

        Assert.Equal({"a|Bedroom|766.5|2920", "a|Living room/Kitchen|4380|0", "b|Bedroom|1533|5840", "b|Living room/Kitchen|8760|0"},
                     annual.Select(Function(r) $"{r(4)}|{r(0)}|{Math.Round(CDbl(r(9)), 6)}|{Math.Round(CDbl(r(10)), 6)}"))
    End Sub

    ''' <summary>Results of days 1 to 181 only are marked as partial data, alone and compared.</summary>
    <Fact>
    Public Sub AnnualLoadsOfAHalfYearAreMarkedPartial()
        Dim tsd = WriteResults("a.tsd")
        Dim b = WriteResults("b.tsd", 2, Path.GetDirectoryName(tsd.Replace("\", "/")))
        For Each f In {tsd, b}
            File.WriteAllText(f.Replace("\", "/"), File.ReadAllText(f.Replace("\", "/")).Replace("lastDay=""365""", "lastDay=""181"""))
        Next
        UsePanelWithAllZones(New pnlTSDAnnualLoads(ReportType.AnnualLoads), ReportType.AnnualLoads, {tsd})
        Dim annual = Rows(ReportType.AnnualLoads, OutputType.PDF, "CYDAFEN_ReportGenerator_objAnnual", tsd)
        Assert.Equal({"Bedroom True", "Living room/Kitchen True"}, annual.Select(Function(r) r(0) & " " & r(6)))

        UsePanelWithAllZones(New pnlTSDAnnualLoads(ReportType.AnnualLoadsComparison), ReportType.AnnualLoadsComparison, {tsd, b})
        Dim comparison = Rows(ReportType.AnnualLoadsComparison, OutputType.XLS, "CYDAFEN_ReportGenerator_objAnnual", tsd, b)
        Assert.All(comparison, Sub(r) Assert.Equal("True", r(6)))
    End Sub

    ''' <summary>Peaks (kW) with their day and hour: Bedroom heating 0.6 at hour 6, cooling 2 at hour 13; Living room heating 0.5 at hour 1.</summary>
    <Fact>
    Public Sub PeakLoadsAreEachZonesLargestHourlyLoad()
        Dim tsd = WriteResults("a.tsd")
        UsePanelWithAllZones(New pnlTSDPeakLoads(), ReportType.PeakLoads, {tsd})

        Dim peaks = Rows(ReportType.PeakLoads, OutputType.View, "CYDAFEN_ReportGenerator_objPeakLoad", tsd)

        ' IsHeating, Name, Number, PeakLoad, Day, Hour, Area (floor area in house.tbd), AirTemp
        Assert.Equal({"True Bedroom 1 0.6 1 6 12.5 17", "True Living room/Kitchen 2 0.5 1 1 28 18",
                      "False Bedroom 1 2 1 13 12.5 21", "False Living room/Kitchen 2 0 0 0 28 0"},
                     peaks.Select(Function(r) String.Join(" ", r.Take(8))))
    End Sub

    ''' <summary>The building's peaks: heating 0.6 + 0.5 = 1.1 kW at hour 6, cooling 2 kW at hour 13, doubled in the second file.</summary>
    <Fact>
    Public Sub PeakLoadsComparisonGivesEachFilesBuildingPeaks()
        Dim a = WriteResults("a.tsd")
        Dim b = WriteResults("b.tsd", 2, Path.GetDirectoryName(a.Replace("\", "/")))
        UsePanelWithAllZones(New pnlTSDPeakLoads(), ReportType.PeakLoadsComparison, {a, b})

        Dim peaks = Rows(ReportType.PeakLoadsComparison, OutputType.PDF, "CYDAFEN_ReportGenerator_objPeakLoadCompare", a, b)

        Assert.Contains("LoadUnit = kW" & vbLf, reportText)
        ' TSD, heating peak, area, day, hour, margin, cooling peak, area, day, hour
        Assert.Equal({"a.tsd 1.1 1 6 2 1 13", "b.tsd 2.2 1 6 4 1 13"},
                     peaks.Select(Function(r) String.Join(" ", {r(0), Math.Round(CDbl(r(1)), 6), r(3), r(4), r(6), r(8), r(9)})))
    End Sub

    ''' <summary>
    ''' Days 2-6 of the Bedroom's heating: 30 heated hours, 5 each of 100 ... 600 W. The p-th
    ''' percentile is the load of rank p% x 30 in ascending order (e.g. 50%: rank 15, 300 W).
    ''' </summary>
    <Fact>
    Public Sub PercentileLoadsRankTheHeatedHoursOfThePeriod()
        Dim tsd = WriteResults("a.tsd")
        SaveSettings(tsd, "PCL.xml", New PercentileLoadsXMLItem With {
            .PercentileLoadsArgs = New pnlPercentileArgClass With {.startDay = 2, .endDay = 6, .cbxParamSelectedIndex = 0},
            .PercentileLoadsZoneItemList = New List(Of pnlPercentileLoads.ZoneItem) From {New pnlPercentileLoads.ZoneItem With {.guid = Bedroom, .export = True}}})
        UsePanelWithSavedSettings(New pnlPercentileLoads(), ReportType.PercentileLoads, tsd)

        Dim percentiles = Rows(ReportType.PercentileLoads, OutputType.PDF, "CYDAFEN_ReportGenerator_objPercentileLoads", tsd)

        ' Name, load, analysed hours, order, 100%, 90%, ... 10%
        Assert.Equal("Bedroom tsdHEAT_DEM 30 0 600 600 500 500 400 300 300 200 200 100", String.Join(" ", percentiles.Single().Take(14)))
    End Sub

    ''' <summary>
    ''' Hours of the year in 2 K bands from 18 to 22 °C: the Bedroom is 17, 19, 21 and 23 °C for 6
    ''' hours a day each (2190 hours a band), the Living room 18 °C all year (8760).
    ''' </summary>
    <Fact>
    Public Sub FrequencyCountsTheHoursInEachTemperatureBand()
        Dim tsd = WriteResults("a.tsd")
        Dim allDay As New pnlTSDFrequency.ScheduleItem("All day", False) With {.values = Enumerable.Repeat(True, 24).ToArray()}
        SaveSettings(tsd, "Freq.xml", New FreqXMLItem With {.ParameterInteger = 0, .FreqTypeInteger = 0, .StartTempOrHum = 18, .EndTempOrHum = 22, .Band = 2, .StartDay = 1, .EndDay = 365,
            .FreqZoneItemList = New List(Of pnlTSDFrequency.ZoneItem) From {New pnlTSDFrequency.ZoneItem With {.guid = Bedroom}, New pnlTSDFrequency.ZoneItem With {.guid = Living}},
            .ScheduleList = New List(Of pnlTSDFrequency.ScheduleItem) From {allDay},
            .DayScheduleList = {"Weekday", "Weekend"}.Select(Function(d) New DayScheduleXML With {.DayType = d, .Schedule = "All day"}).ToList()})
        Dim host As New frmHost() ' the wizard whose output choices the panel's check sets
        UsePanelWithSavedSettings(New pnlTSDFrequency(), ReportType.Frequency, tsd)

        Dim bands = Rows(ReportType.Frequency, OutputType.PDF, "CYDAFEN_ReportGenerator_objFrequency", tsd)

        ' Zone, then hours below 18, 18-20, 20-22 and from 22
        Assert.Equal({"Bedroom 2190 2190 2190 2190", "Living room/Kitchen 0 8760 0 0"}, bands.Select(Function(r) String.Join(" ", {r(0), r(3), r(4), r(5), r(6)})))
    End Sub

    ''' <summary>
    ''' Days with an hour at or above 18, 20 and 22 °C: every day for the Bedroom, none above 18 for
    ''' the Living room; each zone's row names its thresholds.
    ''' </summary>
    <Fact>
    Public Sub CumulativeDaysLabelEveryZonesThresholdsAsTheyAreCounted()
        Dim tsd = WriteResults("a.tsd")
        Dim allDay As New pnlTSDFrequency.ScheduleItem("All day", False) With {.values = Enumerable.Repeat(True, 24).ToArray()}
        SaveSettings(tsd, "Freq.xml", New FreqXMLItem With {.ParameterInteger = 0, .FreqTypeInteger = 2, .ComparisonTypeInteger = 0, .StartTempOrHum = 18, .EndTempOrHum = 22, .Band = 2, .StartDay = 1, .EndDay = 365,
            .FreqZoneItemList = New List(Of pnlTSDFrequency.ZoneItem) From {New pnlTSDFrequency.ZoneItem With {.guid = Bedroom}, New pnlTSDFrequency.ZoneItem With {.guid = Living}},
            .ScheduleList = New List(Of pnlTSDFrequency.ScheduleItem) From {allDay},
            .DayScheduleList = {"Weekday", "Weekend"}.Select(Function(d) New DayScheduleXML With {.DayType = d, .Schedule = "All day"}).ToList()})
        Dim host As New frmHost()
        UsePanelWithSavedSettings(New pnlTSDFrequency(), ReportType.Frequency, tsd)

        Dim bands = Rows(ReportType.Frequency, OutputType.PDF, "CYDAFEN_ReportGenerator_objFrequency", tsd)

        Assert.Equal({"Bedroom 365 365 365 x ≥ 18.0 x ≥ 20.0 x ≥ 22.0", "Living room/Kitchen 365 0 0 x ≥ 18.0 x ≥ 20.0 x ≥ 22.0"},
                     bands.Select(Function(r) String.Join(" ", {r(0), r(3), r(4), r(5), r(53), r(54), r(55)})))
    End Sub

    ''' <summary>
    ''' The band box, left with the bare value it shows while focused: 1 K is kept; 0 brings the
    ''' zero-band message (closed here) and the band back to 1 K, the band the report takes.
    ''' </summary>
    <Fact>
    Public Sub FrequencyBandBoxSetsAZeroBandBackToOne()
        reportGlobals.TypeField = ReportType.Frequency
        Dim panel As New pnlTSDFrequency()
        Assert.True(panel.Populate(New List(Of String) From {WriteResults("a.tsd")}))
        Dim form As New Form()
        form.Controls.Add(panel)
        form.Show()
        Dim find = Function(name As String) panel.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(panel)
        Dim band As CYDAFEN.Controls.UnitTextBox.UnitTextBox = find("txtBand")
        find("tcOptions").SelectedTab = find("tpSetup")
        Dim shown = 0
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        shown += 1
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        For Each typed In {"1", "0"}
            band.Focus()
            Assert.Equal("1", band.Text)
            band.Text = typed
            find("txtStart").Focus()
            ' The text set back to 1 is taken when the box's edit timer commits it, a second on.
            Dim waited = Stopwatch.StartNew()
            While (band.Text <> "1 K" OrElse panel.bandTemp <> 1) AndAlso waited.Elapsed.TotalSeconds < 5
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Equal({"1 K", If(typed = "0", 1, 0), 1.0}, {band.Text, shown, panel.bandTemp})
        Next
        closer.Stop()
        form.Close()
    End Sub

    ''' <summary>
    ''' The sample house simulated for the Bedroom at day 3, hour 4: outside 14 °C, occupants
    ''' 4.2 W/m2 x 12.5 m2 = 52.5 W, so the room is 14 + 52.5 / (2 W/m2K x 12.5 m2) = 16.1 °C and
    ''' loses the 52.5 W through its exposed wall (9.8 m2) and window (1.6 m2) by area.
    ''' </summary>
    <Fact>
    Public Sub ZoneLoadBreakdownSplitsTheSimulatedHoursLossesByElement()
        Dim tsd = CopySamples()
        Dim form As New Windows.Forms.Form()
        form.Show()
        reportGlobals.args = New DetailedZoneLoadBreakdownReportArgs With {.TBDPath = Path.Combine(Path.GetDirectoryName(tsd.Replace("\", "/")), "house.tbd"), .PreconditioningDays = 2,
            .SelectedZones = New List(Of DetailedZoneLoadBreakdownReportArgs.ZoneItem) From {New DetailedZoneLoadBreakdownReportArgs.ZoneItem With {.ZoneName = "Bedroom", .SelectedDay = 3, .SelectedHour = 4}}}

        Dim elements = Rows(ReportType.TSDZoneLoadBreakdown, OutputType.PDF, "ZoneLoadBreakdownItem", tsd)
        form.Close()

        ' Zone, day, hour, element, its loss, its area, occupancy gain, zone and outside temperature
        Assert.Equal({"Bedroom 3 4 External wall 45.13 9.8 -52.5 16.1 14", "Bedroom 3 4 Window pane 7.37 1.6 -52.5 16.1 14"},
                     elements.Select(Function(r) String.Join(" ", {r(0), r(3), r(4), r(5), Math.Round(CDbl(r(6)), 2), Math.Round(CDbl(r(7)), 2), Math.Round(CDbl(r(16)), 2), Math.Round(CDbl(r(21)), 2), Math.Round(CDbl(r(22)), 2)})))
    End Sub

    ''' <summary>
    ''' The peak loads panel's design margin is a unit text box: text that is no number is refused
    ''' (the box shows its value again, which stays), a number is taken. Every other check of these
    ''' panels shows a message box first, which a test must not open.
    ''' </summary>
    <Fact>
    Public Sub PeakLoadsMarginBoxRefusesTextThatIsNoNumber()
        reportGlobals.TypeField = ReportType.PeakLoads
        Dim panel As New pnlTSDPeakLoads()
        Assert.True(panel.Populate(New List(Of String) From {WriteResults("a.tsd")}))
        Dim margin As CYDAFEN.Controls.UnitTextBox.UnitTextBox = panel.GetType().GetProperty("txtBoiler", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(panel)

        margin.Text = "ten"
        Assert.Equal({0, 0}, {margin.Parse(), margin.GetTasUnit().GetSIVal()})
        Assert.Equal("0 %", margin.Text)
        margin.Text = "12.5"
        Assert.Equal({1, 12.5}, {margin.Parse(), margin.GetTasUnit().GetSIVal()})
    End Sub

End Class
