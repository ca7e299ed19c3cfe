''' <summary>
''' The model, shading and daylight reports of small building and 3D models written here (stubs/README.md),
''' generated through frmHost.ForceGenerate to a PDF (plain text under the viewer stand-in).
''' </summary>
Public Class ModelDaylightTests
    Implements IDisposable

    Const Zone1 = "00000000-0000-4000-8000-000000000001"
    Const Pane = "00000000-0000-4000-8000-000000000011", Frame = "00000000-0000-4000-8000-000000000012", Wall = "00000000-0000-4000-8000-000000000013"

    ''' <summary>The text of a message box a job or panel showed; the box is closed at once (under Xvfb a modal box would hang the run).</summary>
    Private shown As String
    Private ReadOnly watch As Threading.Timer

    Public Sub New()
        watch = New Threading.Timer(Sub()
                                        For Each box In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                            shown = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(box))
                                            box.BeginInvoke(New Action(AddressOf box.Close))
                                        Next
                                    End Sub, Nothing, 200, 200)
    End Sub

    ''' <summary>The wizard's shared state back as a standalone launch leaves it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        watch.Dispose()
        reportGlobals.ClientField = LaunchClient.TasManager
        reportGlobals.t3dDoc = Nothing
    End Sub

    <Fact>
    Public Sub PeakZoneLoadsListEachZoneWithItsAreaVolumeAndPeaks()
        Dim tbd = Write("model.tbd", <tbd><building name="b">
                                              <zone name="Office" GUID=<%= Zone1 %> number="1" floorArea="20" volume="60" maxHeatingLoad="1.5" maxCoolingLoad="2.5"/>
                                          </building></tbd>)

        Dim rows = Lines(Run(ReportType.PeakZoneLoads, tbd))

        Assert.Equal(Row("Office", 1, 20, 60, 1.5, 2.5), rows.Last())
    End Sub

    ''' <summary>
    ''' The wall is sunlit (proportion above 0) in hours 9 to 16 of day 172: 8 hours, from 08:00 to 16:00; the other
    ''' wall has no shading data: none. The model's only zone is in no zone group.
    ''' </summary>
    <Fact>
    Public Sub DirectShadingCountsTheSunlitHoursOfEachOpaqueSurfaceOnTheShadingDay()
        Dim tbd = Write("model.tbd", <tbd><building name="b" shadeDays="172">
                                              <construction name="Brick" GUID=<%= Wall %> type="opaque"/>
                                              <buildingElement name="Brick wall" GUID=<%= Wall %> construction="Brick"/>
                                              <shade zone="1" surface="1" day="172" values="0 0 0 0 0 0 0 0 0.2 0.5 1 1 1 1 0.5 0.1 0 0 0 0 0 0 0 0"/>
                                              <zone name="Office" GUID=<%= Zone1 %> number="1" floorArea="20" volume="60">
                                                  <surface number="1" type="tbdExposed" area="12" altitude="1.5" orientation="180" buildingElement="Brick wall"/>
                                                  <surface number="2" type="tbdExposed" area="9" altitude="1.5" orientation="0" buildingElement="Brick wall"/>
                                              </zone>
                                          </building></tbd>)
        Dim panel As New pnlDirectShading()
        Assert.True(panel.Populate(New List(Of String) From {tbd}), shown)
        panel.model.First().zones(Zone1).export = True
        reportGlobals.args = New pnlDirectShadingArgsClass(172, panel.model.First())

        Dim rows = Lines(Run(ReportType.DirectShading, tbd))

        Assert.EndsWith(Row("Office", 1, 1, 12, 1.5, "System.Single[]", "08:00", "16:00", 8), rows(rows.Length - 2))
        Assert.EndsWith(Row("Office", 1, 2, 9, 1.5, "System.Single[]", "", "", 0), rows.Last())
    End Sub

    ''' <summary>
    ''' Two 1 m x 1 m windows with 0.125 m frames: pane 0.75 x 0.75 = 0.5625 m2 at 1 W/m2K, frame 0.4375 m2 at 2;
    ''' the group's 2 m2 weigh (0.5625 + 0.875) / 1 = 1.4375 W/m2K. The panel takes the model's path with either
    ''' separator, as a file dialog here gives forward slashes.
    ''' </summary>
    <Theory>
    <InlineData("\")>
    <InlineData("/")>
    Public Sub WindowGroupReportWeighsThePaneAndFrameUValuesByArea(separator As String)
        Write("model.t3d", <t3d><building name="b">
                                    <window name="W" paneGUID=<%= Pane %> frameGUID=<%= Frame %> width="1" height="1" frameWidth="0.125" transparent="1" colour="16777215" positionType="0"/>
                                    <windowGroup name="Pair"><child name="W" x="0" y="0"/><child name="W" x="1.2" y="0"/></windowGroup>
                                </building></t3d>)
        Dim tbd = Write("model.tbd", <tbd><building name="b" path3DFile="model.t3d">
                                              <construction name="Glass" GUID=<%= Pane %> type="transparent" uValue="0 0 0 0 0 0 1" glazingValues="0.75 0.125 0.5 0.25 0.25 0.625"/>
                                              <construction name="Timber" GUID=<%= Frame %> type="opaque" uValue="2 2.2 1.8"/>
                                              <buildingElement name="Pane" GUID=<%= Pane %> construction="Glass"/>
                                              <buildingElement name="Frame" GUID=<%= Frame %> construction="Timber"/>
                                          </building></tbd>)
        Dim panel As New pnlWindowGroupReport()
        Assert.True(panel.Populate(New List(Of String) From {tbd.Replace("\", separator)}), shown)
        panel.model.First().windows("Pair").export = True
        reportGlobals.args = New pnlWindowGroupReportArgClass With {.model = panel.model.First().windows}

        Dim rows = Lines(Run(ReportType.WindowGroupReport, tbd)).Where(Function(r) r.StartsWith("Pair" & vbTab)).ToList()

        Assert.Equal(2, rows.Count)
        Assert.All(rows, Sub(r) Assert.StartsWith(Row("Pair", 2, 1.4375, "System.Byte[]"), r))
        Assert.Contains(Row("", "W", "Wall", "Glass", "Transparent", 0.5625, 1, 0.75, 0.125, 0.625, "Timber", "Opaque", 0.4375, 2, ""), rows(1))
    End Sub

    ''' <summary>
    ''' Under 10000 lux the four points of 100, 250, 350 and 600 lux are daylight factors 1, 2.5, 3.5 and 6 %:
    ''' 3 above the base of 2 %, 2 above 3 %, 1 above 4, 5 and none above 6. A file that is no model gives no report.
    ''' </summary>
    <Fact>
    Public Sub DaylightFactorRangesCountTheGridPointsAboveEachBand()
        Dim t3d = Write("model.t3d", DaylightModel())
        Dim panel As New pnlDaylightFactorRanges()
        reportGlobals.optionsPanel = panel
        Assert.True(panel.Populate(New List(Of String) From {t3d}), shown)
        Dim zone = panel.model.Single().calculations.Single().groups.Single().zones.Single()
        zone.export = True

        Dim rows = Lines(Run(ReportType.DaylightFactorRanges, t3d))

        Assert.Equal(Row("Overcast : Office", 2, 1, "System.Single[]", 4, 3, 2, 1, 1, 0, 0, 0, 0, 0, 0, 0), rows.Last())

        ' A file that can be read but holds no model stops the report with the open error.
        Write("model.t3d", <t3d/>)
        Call New frmHost().ForceGenerate(ReportType.DaylightFactorRanges, t3d & ".pdf", OutputType.PDF)
        Threading.SpinWait.SpinUntil(Function() shown IsNot Nothing, 20000)
        Assert.Equal(reportGlobals.RM.GetString("CouldNotOpenFile") & " " & t3d, shown)
    End Sub

    ''' <summary>
    ''' The same grid: 100 to 600 lux, mean 325, uniformity 100 / 325, 3 of 4 points (75 %) above the base of 2 %,
    ''' with the zone's plan drawn and one row a building element of its surfaces (the glazing's outer/inner specs);
    ''' on the 3D model the 3D modeller hands over.
    ''' </summary>
    <Fact>
    Public Sub DaylightReportGivesTheZoneLuxAndDaylightFactorFiguresWithItsPlan()
        Dim t3d = Write("model.t3d", DaylightModel())
        Dim doc As New TAS3D.T3DDocument()
        Assert.True(doc.Open(t3d))
        reportGlobals.ClientField = LaunchClient.Tas3D
        Call New frmHost().SetT3DPointer(doc, t3d)
        Dim panel As New pnlDaylightReport()
        Assert.True(panel.Populate(New List(Of String) From {t3d}), shown)
        For Each zone In panel.model.Single().calculations.Single().groups.Single().zones
            zone.export = True
        Next
        ' Opened again, the page puts the saved zones in the report tree; Set gives the zones of the selected file the factor the box shows.
        panel.SaveDaylightReportInputs()
        Assert.True(panel.Populate(New List(Of String) From {t3d}), shown)
        Dim tree = CType(panel.Controls.Find("tvwReportZones", True).Single(), CYDAFEN.Controls.Tree.TreeViewAdv)
        tree.SelectedNode = tree.AllNodes.First()
        CType(panel.Controls.Find("btnMulti", True).Single(), Button).PerformClick()
        Assert.Equal("2", panel.Controls.Find("txtBaseDF", True).Single().Text)
        reportGlobals.args = New pnlDaylightReportArgsClass(New pnlDaylightReport.DaylightReportModelData With {.T3DItems = panel.model})

        Dim rows = Lines(Run(ReportType.DaylightReport, t3d)).Where(Function(r) r.StartsWith("Office" & vbTab)).ToList()

        Dim figures = Row("Office", "Overcast", 100, 600, 325, 1, 6, 3.25, 100 / 325, 2, 75, "System.Byte[]")
        Assert.Equal({Row(figures, "Brick wall", 12, 0.5, 0.25, 0, 0), Row(figures, "Pane", 1.5, 0.125, 0.25, 0.75, 0.5)}, rows)
    End Sub

    ''' <summary>
    ''' Two grid points of UDI 80/60/10/10 and 40/20/0/60 %: means 60, 40, 5, 35; with a time fraction of 50 % only
    ''' the first point (60 + 10) counts for the daylight autonomy: 50 %. With UDIt 80 % at the second point too, its
    ''' mean of 80 % (55 % or more, below 90 %) scores 1 point, and both points count: 100 %.
    ''' </summary>
    <Theory>
    <InlineData("0.5 0.5 0.85 80 60 10 10 70; 1.5 0.5 0.85 40 20 0 60 30", 40, 50, 0)>
    <InlineData("0.5 0.5 0.85 80 80 10 10 70; 1.5 0.5 0.85 40 80 0 60 30", 80, 100, 1)>
    Public Sub ClimateBasedDaylightReportAveragesTheUsefulDaylightBandsOfEachZone(values As String, udit As Integer, autonomy As Integer, points As Integer)
        Dim model = DaylightModel()
        model.<cbdm>.<calc>.<zoneResult>.Single().@values = values
        Dim t3d = Write("model.t3d", model)
        Dim doc As New TAS3D.T3DDocument()
        Assert.True(doc.Open(t3d))
        Dim settings = CBDMSettings(doc, New CBDMData(doc.GetCBDMData(0), doc).Calcs.Single())
        settings.TimeFraction = 50

        Dim rows = Lines(Run(ReportType.ClimateBasedDaylightModelling, t3d))

        Dim surfaces = rows.SkipWhile(Function(r) r <> "[CYDAFEN_ReportGenerator_objrptNormalZoneSurfaceProperties]").Skip(1).ToList()
        Assert.Equal(2, surfaces.Count)
        Assert.All(surfaces, Sub(r) Assert.StartsWith(Row(5, 60, udit, 35, autonomy, points, 300, 1000, 3000, ""), r))
        Assert.All(surfaces, Sub(r) Assert.Contains(Row("", "Office", "System.Byte[]", ""), r))
    End Sub

    ''' <summary>
    ''' LEED option 2: two 9:00 and two 15:00 calculations, averaged per hour; a point complies when both hours
    ''' give 300 lux or more and less than 3000. Three of the four points do, so 7.5 of the zone's 10 m2 (75 %), 1 point.
    ''' </summary>
    <Fact>
    Public Sub LeedDaylightReportCountsTheCompliantAreaOfEachZone()
        Dim calcs = From c In {(9, "400 500 1000 3500"), (9, "400 500 1000 3500"), (15, "350 400 600 2000"), (15, "350 400 600 2000")}
                    Select <daylightCalculation name=<%= "h" & c.Item1 %> groundlux="10000" hour=<%= c.Item1 %> gridSize="0.5">
                               <zoneResult zone=<%= Zone1 %> points=<%= String.Join("; ", c.Item2.Split(" "c).Select(Function(l, i) $"{i} 0 0.85 {l}")) %>/>
                           </daylightCalculation>
        Dim t3d = Write("model.t3d", <t3d><building name="b"><zoneSet name="Floor"><zone name="Office" GUID=<%= Zone1 %> floorArea="10"/></zoneSet></building>
                                         <calculationGroup name="LEED"><keyword name="CalculationType" value="LEED_Opt_2_V1"/><%= calcs %></calculationGroup>
                                     </t3d>)
        Dim doc As New TAS3D.T3DDocument()
        Assert.True(doc.Open(t3d))
        CBDMSettings(doc, New objLEEDCBDMCalc(doc.GetDaylightCalculationGroup(1), doc))

        Dim rows = Lines(Run(ReportType.ClimateBasedDaylightModelling, t3d))

        Assert.StartsWith(Row(10, 7.5, 1, 75, ""), rows(Array.IndexOf(rows, "[CYDAFEN_ReportGenerator_objLeedSummaryResult]") + 1))
    End Sub

    ''' <summary>
    ''' One zone "Office" of a 3 m x 2 m room with a grid of four points under 10000 lux, its surfaces and elements
    ''' for the export to a building model, a shade whose horizontal and vertical fins have specs of their own, and a
    ''' climate-based calculation of two points.
    ''' </summary>
    Private Function DaylightModel() As XElement
        Return <t3d><building name="b">
                        <zoneSet name="Floor">
                            <zone name="Office" GUID=<%= Zone1 %> floorArea="6" isUsed="1">
                                <surface number="1" type="tbdExposed" area="12" buildingElement="Brick wall">
                                    <roomSurface><perimeter><face><point x="0" y="0"/><point x="3" y="0"/><point x="3" y="2"/><point x="0" y="2"/><point x="0" y="0"/></face></perimeter></roomSurface>
                                </surface>
                                <surface number="2" type="tbdExposed" area="1.5" buildingElement="Pane" planHydraulicDiameter="1"/>
                            </zone>
                        </zoneSet>
                        <buildingElement name="Brick wall" GUID=<%= Wall %> BEType="2"/>
                        <buildingElement name="Pane" GUID=<%= Pane %> BEType="12"/>
                        <element GUID=<%= Wall %> spec0="0.5 0 0.25 0"/>
                        <window name="W" paneGUID=<%= Pane %> frameGUID=<%= Frame %> width="1" height="1.5" spec0="0.125 0.75 0.25 0.5"/>
                        <shade horizfinsGUID="00000000-0000-4000-8000-000000000021" vertfinsGUID="00000000-0000-4000-8000-000000000022" spec0="0.3 0 0.3 0" spec1="0.6 0 0.6 0"/>
                    </building>
                    <calculationGroup name="Daylight">
                        <daylightCalculation name="Overcast" groundlux="10000">
                            <zoneResult zone=<%= Zone1 %> points="0.5 0.5 0.85 600; 1.5 0.5 0.85 350; 0.5 1.5 0.85 250; 1.5 1.5 0.85 100"/>
                        </daylightCalculation>
                    </calculationGroup>
                    <cbdm><calc name="Annual" weatherFileName="w" targetLuxLevel="1000" acceptableLuxLevel="300" excessiveLuxLevel="3000">
                              <zoneResult zone=<%= Zone1 %> values="0.5 0.5 0.85 80 60 10 10 70; 1.5 0.5 0.85 40 20 0 60 30"/>
                          </calc></cbdm>
                </t3d>
    End Function

    ''' <summary>The CBDM options as pnlCBDM.IsValid leaves them for the calculation chosen, zone images on.</summary>
    Private Function CBDMSettings(doc As TAS3D.T3DDocument, calc As objCBDMCalc) As objCBDMSettings
        Dim settings = objCBDMSettings.GetSettings()
        settings.clearResults()
        settings.t3dDoc = doc
        For Each result In calc.results
            settings.addResult(result)
        Next
        settings.AutomaticImageOption = CYDAFEN.Controls.TasDrawZones.ZoneResultDisplays.CBDM_UDIa
        settings.tbdGen = New objTBDGen(doc)
        settings.tbdGen.GenerateTBD(openMode.tReadOnly, False)
        Return settings
    End Function

    ''' <summary>The model written to a new folder, as a Windows path (the report code splits paths at backslashes).</summary>
    Private Function Write(name As String, model As XElement) As String
        Static dir As String = Nothing
        If dir Is Nothing Then
            dir = Path.Combine(Path.GetTempPath(), "cydafen-md-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
        End If
        model.Save(Path.Combine(dir, name))
        Return Path.Combine(dir, name).Replace("/", "\")
    End Function

    ''' <summary>The report of the file.</summary>
    Private Function Run(type As ReportType, file As String) As String
        Dim text = Generate(New frmHost(), type, file)
        Assert.True(shown Is Nothing AndAlso text IsNot Nothing, "No report: " & shown)
        Return text
    End Function

    Private Function Row(ParamArray cells() As Object) As String
        Return String.Join(vbTab, cells)
    End Function

    Private Function Lines(text As String) As String()
        Return text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

End Class
