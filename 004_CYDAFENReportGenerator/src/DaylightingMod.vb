' Builds the data sources and parameters for two daylighting reports from a Tas3D document held in
' ReportGlobals. CreateDaylightRangeReport turns the zones ticked in the options panel into
' arguments for CalculateDaylightFactorRanges and adds one row per returned result set.
' CreateDaylightReport walks every daylight calculation, derives lux and daylight-factor
' statistics from each zone's grid points, and adds surface material rows and a rendered zone plan
' image. Both report functions first clear ReportGlobals data sources and parameters, reuse
' ReportGlobals.t3dDoc or create and open a new document, and close it at the end unless the
' client is Tas3D. ExtractZonesFromCalculation feeds the second report with the zones that have
' results.
Imports TAS3D
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.Tas3DCalcs.DaylightFactorRanges
Imports CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions

Module DaylightingMod

#Region "Daylight Report"
    ''' <summary>
    ''' Returns False only when TryOpenFile rejects the first file; a failing doc.Open throws
    ''' instead. Progress is reported once per result set and then as 100.
    ''' </summary>
    Public Function CreateDaylightRangeReport(ByVal path As String, ByRef _genThread As ComponentModel.BackgroundWorker) As Boolean
        ' _pct is not changed inside the result loop, so every result set reports 5 and progress
        ' only jumps at the end.
        Dim _pct As Double = 5 'ie start at 5%
        ReportGlobals.ClearDataSources()
        ReportGlobals.ClearParameters()
        ReportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objDaylightFactorRanges")

        ' CType throws an InvalidCastException if the current options panel is of another type.
        Dim panel As pnlDaylightFactorRanges = CType(ReportGlobals.optionsPanel, pnlDaylightFactorRanges)

        Dim doc As T3DDocument = ReportGlobals.t3dDoc

        If doc Is Nothing Then
            If Not Controls.FileAccess.TryOpenFile(ReportGlobals.FilesList.First) Then
                Return False
            End If

            'prevents a memory leak still happening in t3dDocument, with error code -2147024891 counting up,
            'every subsequent instantiation puts the earliest out of memory or something similar, 16th at times, but definitely doesn't leak now.
            doc = Nothing
            ' Creating the COM document goes through RetryAction so a failed construction is
            ' attempted again before giving up.
            Call Controls.Retry.RetryAction(Sub() doc = New T3DDocument(), 5, 100)
            If Not doc.Open(ReportGlobals.FilesList.First) Then
                Throw New Exception($"Failed to open T3D document at {ReportGlobals.FilesList.First}")
            End If
        End If

        ' Calculations and zones are read into lists once so the lookups inside the loops do not
        ' query the document again.
        Dim calculations As List(Of ILW_Calculation) = doc.GetAllDaylightCalculations.ToList
        Dim repZones As List(Of Zone) = doc.Building.GetAllZones.ToList
        Dim sKey As String

        Dim DaylightFactorRanges As New Dictionary(Of String, objDaylightFactorRanges)
        Dim repGroupZones As New List(Of pnlDaylightFactorRanges.ZoneItem)
        Dim dfrCalcs As New List(Of DaylightFactorRangesArgs.Calculation)
        Dim dfrArgs As DaylightFactorRangesArgs
        Dim dfrResult As DaylightFactorRangesResult

        For Each report As pnlDaylightFactorRanges.T3DItem In panel.model
            For Each cal As pnlDaylightFactorRanges.CalculationItem In report.calculations
                ' FirstOrDefault leaves Calc as Nothing when no calculation in the document has
                ' the panel's name; the entry is still added to dfrCalcs.
                Dim dfrCalc As New DaylightFactorRangesArgs.Calculation With {
                    .Calc = calculations.Where(Function(x) x.name = cal.name).FirstOrDefault
                }
                ' Zones of all groups in a calculation are flattened; only those marked for export
                ' are passed on.
                For Each gZone As pnlDaylightFactorRanges.ZoneItem In cal.groups.SelectMany(Function(g) g.zones)
                    If gZone.export Then
                        ' The key joins zone GUID and calculation name so one zone can appear
                        ' under several calculations; Dictionary.Add throws if the same zone is
                        ' exported twice under the same calculation, for example from two groups.
                        sKey = $"{gZone.guid}_{cal.name}"
                        ' First throws if no building zone has the panel zone's GUID.
                        dfrCalc.Zones.Add(New DaylightFactorRangesArgs.Calculation.Zone With {
                            .zone = repZones.Where(Function(x) x.GUID = gZone.guid).First,
                            .BaseDF = gZone.baseDF,
                            .Margin = gZone.margin
                        })
                        DaylightFactorRanges.Add(sKey, New objDaylightFactorRanges With {
                            .ZoneName = gZone.name,
                            .BaseDaylightFactor = gZone.baseDF,
                            .Margin = gZone.margin
                        })
                        repGroupZones.Add(gZone)
                    End If
                Next
                dfrCalcs.Add(dfrCalc)
            Next
        Next

        ' Grouping is BandMargin when the band/margin radio button is checked and PerZone
        ' otherwise.
        dfrArgs = New DaylightFactorRangesArgs With {
            .Calculations = dfrCalcs,
            .GroupBy = If((panel.radGroupBandMargin.Checked), DaylightFactorRangesArgs.DFRGroupType.BandMargin, DaylightFactorRangesArgs.DFRGroupType.PerZone)
        }

        dfrResult = CalculateDaylightFactorRanges(doc, dfrArgs)

        Dim zones As List(Of String)
        Dim obj As objDaylightFactorRanges
        ' Each result set becomes one report row whose name joins calculation and contributing
        ' zones, e.g. "Calc A : Office 1, Office 2".
        For Each dfrCalcR As DaylightFactorRangesResult.CalculationResult In dfrResult.Calculations
            zones = New List(Of String)
            For Each rSet As DaylightFactorRangesResult.ResultSet In dfrCalcR.ResultSets
                For Each rZone As Zone In rSet.ContributingZones
                    zones.Add(rZone.name)
                Next
                ' BaseDF and Margin come from the result set, not the panel; daylight factors are
                ' converted to Single for the data source.
                obj = New objDaylightFactorRanges With {
                    .ZoneName = $"{dfrCalcR.CalculationName} : {String.Join(", ", zones)}",
                    .BaseDaylightFactor = rSet.BaseDF,
                    .Margin = rSet.Margin,
                    .DaylightFactors = rSet.DaylightFactors.Select(Function(df) Convert.ToSingle(df)).ToArray
                }
                ReportGlobals.AddDataSourceItem(1, obj)
                _genThread.ReportProgress(_pct)
                ' Clearing after each set keeps zone names from piling up across result sets of
                ' the same calculation.
                zones.Clear()
            Next
        Next

        ' Parameter labels are localized strings from the resource manager RM.
        ReportGlobals.AddParameter("FilePath", path)
        ReportGlobals.AddParameter("ReportName", ReportGlobals.RM.GetString("DFRanges_ReportName"))
        ReportGlobals.AddParameter("Range", ReportGlobals.RM.GetString("DFRanges_Range"))
        ReportGlobals.AddParameter("AreaInRange", ReportGlobals.RM.GetString("DFRanges_AreaInRange"))
        ReportGlobals.AddParameter("AreaInAboveRange", ReportGlobals.RM.GetString("DFRanges_AreaInAboveRange"))

        panel.SaveReportInputs()

        ' When launched from Tas3D the document is left open; otherwise it is closed, released and
        ' the shared ReportGlobals.t3dDoc reset so the next report creates a new one.
        If ReportGlobals.ClientField <> reportEnums.LaunchClient.Tas3D AndAlso doc IsNot Nothing Then
            doc.Close()
            ClearCOMObject(doc)
            'doc = Nothing messes with write back to file in Tas3D..
            ReportGlobals.t3dDoc = Nothing
        End If

        _pct = 100
        _genThread.ReportProgress(_pct)

        Return True
    End Function
   ''' <summary>
   ''' Requires ReportGlobals.args to be a pnlDaylightReportArgsClass with a model, else throws a
   ''' localized error. Only zones that are used, have lux results and are marked for export get a
   ''' row; progress ends at 95.
   ''' </summary>
   Public Function CreateDaylightReport(ByVal path As String, _genThread As ComponentModel.BackgroundWorker) As Boolean
        'get daylight calculation from t3D

        Dim b_Metric As Boolean
        Dim obj As objDaylightReport
        Dim calcName As String 'used to find related zone in ZoneItems dictionary. To account for same zone been included in report under different calcs
        ReportGlobals.ClearDataSources()
        ReportGlobals.ClearParameters()
        ReportGlobals.AddDataSource("CYDAFEN_ReportGenerator_objDaylightReportSurfacesData")
        Dim _pct As Double = 5

        Dim doc As T3DDocument = ReportGlobals.t3dDoc

        If doc Is Nothing Then
            'prevents a memory leak still happening in t3dDocument, with error code -2147024891 counting up,
            'every subsequent instantiation puts the earliest out of memory or something similar, 16th at times, but definitely doesn't leak now.
            doc = Nothing
            Call Controls.Retry.RetryAction(Sub() doc = New T3DDocument(), 5, 100)
            ' This report opens ReportGlobals.FilePath, not the first entry of FilesList as the
            ' range report does.
            If Not doc.Open(ReportGlobals.FilePath) Then
                Throw New Exception($"Failed to open T3D document at {ReportGlobals.FilePath}")
            End If

        End If

        Dim panel As pnlDaylightReportArgsClass = TryCast(ReportGlobals.args, pnlDaylightReportArgsClass)
        If panel Is Nothing OrElse panel.model Is Nothing Then Throw New Exception(ReportGlobals.RM.GetString("DaylightReport_UnexpectedError"))

        ' b_Metric picks whether the zone plan is coloured by lux or by daylight factor.
        b_Metric = panel.model.DisplayOption = pnlDaylightReport.DaylightDisplayOption.Lux

        ' Keys are "calculationName_zoneGuid", matching calcName below; ToDictionary throws if the
        ' same zone appears twice under a calculation with the same name.
        Dim dfdic As Dictionary(Of String, pnlDaylightReport.ZoneItem) =
            panel.model.T3DItems.SelectMany(Function(t3dItem) t3dItem.calculations.SelectMany(Function(calc) calc.groups.SelectMany(Function(group) group.zones.Select(Function(zone) New With {.CompositeKey = $"{calc.name}_{zone.guid}", .ZoneItem = zone})))).ToDictionary(Function(item) item.CompositeKey, Function(item) item.ZoneItem)

        ' Starts as the localized prefix plus a space; zone names are appended as "name, " and the
        ' trailing ", " is later swapped for ".", e.g. "prefix Zone 1, Zone 2.".
        Dim _NoDaylightResults = ReportGlobals.RM.GetString("DaylightReport_NoDaylightResultsString") & " "
        Dim NoDaylightResults As Boolean = False

        Dim zonelist As New List(Of pnlDaylightReport.ZoneItem)
        Dim objMaterialProperties As New objMaterialPropertiesInvestigator(doc)

        '2.0: display real SI values based on settings
        Dim TU As TasConv.TasUnit = New TasConv.TasUnitClass
        ' TU is set up once and reused to turn each surface area from SI into the display value;
        ' its unit string labels the Area parameter.
        TU.Init(0, 81)

        Dim calculations As IEnumerable(Of ILW_Calculation) = doc.GetAllDaylightCalculations
        Dim allZones As List(Of Zone) = doc.Building.GetAllZones.ToList

        For Each calc As TAS3D.WrLW_Calculation In calculations
            ' Only zones that have lux results in this calculation are visited.
            Dim _repZones As List(Of Zone) = ExtractZonesFromCalculation(calc, allZones)
            For Each zone As TAS3D.Zone In _repZones
                calcName = $"{calc.name}_{zone.GUID}"
                Dim _Lux2 = zone.name
                ' Unused or non-exported zones are skipped without being listed in the no-results
                ' text.
                If zone.isUsed Then
                    If dfdic.ContainsKey(calcName) AndAlso dfdic(calcName).export Then

                        ' Lux results are read twice; the second copy is cast to Array for
                        ' two-dimensional indexing, and only a null or empty second read adds the
                        ' zone to the no-results text.
                        Dim _luxVals = calc.GetLuxResults(zone)
                        If _luxVals IsNot Nothing AndAlso Not _luxVals.Length = 0 Then
                            ' MinLux holds the calculation's ground lux and is the divisor for
                            ' every point's daylight factor, not a running minimum.
                            Dim MinLux As Double = calc.groundlux

                            Dim _luxVals2 As Array = TryCast(calc.GetLuxResults(zone), Array)
                            If _luxVals2 Is Nothing OrElse _luxVals2.Length = 0 Then
                                _NoDaylightResults &= $"{zone.name}, "

                                NoDaylightResults = True
                            Else

                                ' Minima are seeded at groundlux + 1 and 100 so the first point
                                ' replaces them; if every point lies above both, those seeds stay
                                ' as the reported minima.
                                obj = New objDaylightReport(zone.name, New Guid(zone.GUID), calc.name) With {
                                    .MinLux = MinLux + 1,
                                    .MaxLux = 0,
                                    .AvgLux = 0,
                                    .MinDF = 100,
                                    .MaxDF = 0,
                                    .AvgDF = 0,
                                    .BaseDF = dfdic(calcName).baseDF,
                                    .NoOfGridPointsAboveBase = 0
                                    }

                                Dim noOfPoints As Integer = 0

                                ' Each row of dimension 0 is one grid point; column 3 is read as
                                ' that point's lux value.
                                For pointIndex As Integer = 0 To _luxVals2.GetLength(0) - 1
                                    Dim LuxP As Double = Convert.ToDouble(_luxVals2.GetValue(pointIndex, 3))
                                    obj.AvgLux += LuxP
                                    obj.MinLux = Math.Min(obj.MinLux, LuxP)
                                    obj.MaxLux = Math.Max(obj.MaxLux, LuxP)
                                    ' Daylight factor in percent, e.g. 250 lux under 10000 ground
                                    ' lux gives 2.5; with zero ground lux Double division yields
                                    ' Infinity or NaN rather than an exception.
                                    Dim gPointDF As Double = LuxP / MinLux * 100
                                    obj.AvgDF += gPointDF
                                    obj.MinDF = Math.Min(obj.MinDF, gPointDF)
                                    obj.MaxDF = Math.Max(obj.MaxDF, gPointDF)
                                    ' Strictly greater, so a point exactly at the base daylight
                                    ' factor is not counted.
                                    If gPointDF > obj.BaseDF Then obj.NoOfGridPointsAboveBase += 1

                                    noOfPoints += 1
                                Next
                                ' noOfPoints is at least 1 here because the array was checked to
                                ' be non-empty.
                                obj.AvgLux = obj.AvgLux / noOfPoints
                                obj.AvgDF = obj.AvgDF / noOfPoints
                                ' Uniformity is minimum over average lux, e.g. 200 / 400 = 0.5.
                                obj.Uniformity = obj.MinLux / obj.AvgLux
                                ' Percent of points above base, e.g. 30 of 120 points gives 25.
                                obj.PercentageAboveBase = obj.NoOfGridPointsAboveBase / noOfPoints * 100

                                Dim objZonesRelated As List(Of objZoneSurfaceProperties)
                                ' Surface rows are looked up by the zone GUID and each links back
                                ' to this zone row through ParentObject.
                                objZonesRelated = objMaterialProperties.getZoneSurfMaterialProperties(obj.ZoneGuid)
                                Dim repSurfData As objDaylightReportSurfacesData
                                For Each objZoneSurf As objZoneSurfaceProperties In objZonesRelated
                                    repSurfData = New objDaylightReportSurfacesData With {
                                        .ParentObject = obj,
                                        .BuildingElementName = objZoneSurf.BuildingElementName,
                                        .ReflectanceOuter = objZoneSurf.ReflectanceOuter,
                                        .ReflectanceInner = objZoneSurf.ReflectanceInner,
                                        .TransmittanceOuter = objZoneSurf.TransmittanceOuter,
                                        .TransmittanceInner = objZoneSurf.TransmittanceInner
                                        }
                                    TU.SetSIVal(objZoneSurf.area)
                                    repSurfData.SurfaceArea = TU.GetDisplayVal
                                    ReportGlobals.AddDataSourceItem(1, repSurfData)
                                Next

                                'Use a generic zone plan drawing to grab the vertices data in the building and plot points
                                Dim oZonePlan As New Controls.TasDrawZones.ZonePlan
                                'Put in zone polygon points so you can extract data accurately rather than having missed borderline points in the X,Y grid points data
                                Dim tbdZones As New Dictionary(Of Guid, TBD.zone)
                                ' TBD zones are indexed from 0 until GetZone returns Nothing, and
                                ' the map is rebuilt for every reported zone.
                                Dim iZone = 0
                                While objMaterialProperties.iTBDDocument.Building.GetZone(iZone) IsNot Nothing
                                    ' GetZone is called again for the GUID and the value; a
                                    ' duplicate GUID makes Dictionary.Add throw.
                                    tbdZones.Add(New Guid(objMaterialProperties.iTBDDocument.Building.GetZone(iZone).GUID), objMaterialProperties.iTBDDocument.Building.GetZone(iZone))
                                    iZone += 1
                                End While

                                ' The polygon comes from the TBD zone with the same GUID, and the
                                ' indexer throws KeyNotFoundException if none exists; lux points
                                ' are added after it.
                                objTasPlanHelper.ExtractZoneDataTBD(oZonePlan, tbdZones(New Guid(zone.GUID)))

                                'Put in the specific zones luxpoints from tas3d in order to get the colourmap plot.
                                objTasPlanHelper.ExtractZoneData(oZonePlan, zone, doc, calc)

                                If b_Metric = True Then
                                    oZonePlan.DisplayResults(Controls.TasDrawZones.ZoneResultDisplays.Lux)
                                Else
                                    oZonePlan.DisplayResults(Controls.TasDrawZones.ZoneResultDisplays.DaylightFactor)
                                End If

                                oZonePlan.DisplaySettings.ColourBar.SetColourMap(Controls.TasDrawZones.ColourMaps.NewRainbowColours) 'This one looks nice
                                oZonePlan.DisplaySettings.ColourBar.SetModeDynamic()
                                oZonePlan.DisplaySettings.ShowFooter = True
                                oZonePlan.DisplaySettings.FooterFont = New Font(FontFamily.GenericSansSerif, 18, FontStyle.Regular, GraphicsUnit.Pixel)
                                oZonePlan.DisplaySettings.ColourBar.Font = New Font(FontFamily.GenericSansSerif, 12, FontStyle.Regular, GraphicsUnit.Pixel)
                                oZonePlan.DisplaySettings.Edgeoffset = 0
                                oZonePlan.DisplaySettings.ColourBar.WidthFraction = 0.1
                                ' The colour bar reserves text width for the rounded ground lux,
                                ' e.g. 10000 gives "10000".
                                oZonePlan.DisplaySettings.ColourBar.LongestExpectedString = CStr(Math.Round(MinLux, 0))
                                oZonePlan.Update()
                                oZonePlan.Update()
                                ' The plan image is square, 476 by 476 pixels.
                                Dim imwidth As Integer = 476
                                Dim iheight As Integer = imwidth

                                obj.Image = oZonePlan.DrawToImageFile(imwidth, iheight)
                            End If 'result lines collection not null
                        End If 'length of luxvals 0
                    End If
                End If
            Next
        Next

        '
        'ADD ALL PARAMETERS: static
        '

        If NoDaylightResults AndAlso _NoDaylightResults.EndsWith(", ") Then _NoDaylightResults = _NoDaylightResults.Substring(0, _NoDaylightResults.Length - 2) + "."
        ReportGlobals.AddParameter("FilePath", path)
        ' Backslashes become slashes before taking the last segment, e.g. "folder\model.t3d" gives
        ' "model.t3d".
        ReportGlobals.AddParameter("FileName", path.Replace("\", "/").Split("/"c).Last)
        ReportGlobals.AddParameter("ReportName", ReportGlobals.RM.GetString("DaylightReport_ReportName"))
        ReportGlobals.AddParameter("MinimumPointLuxLevel", ReportGlobals.RM.GetString("DaylightReport_MinimumPointLuxLevel"))
        ReportGlobals.AddParameter("MaximumPointLuxLevel", ReportGlobals.RM.GetString("DaylightReport_MaximumPointLuxLevel"))
        ReportGlobals.AddParameter("MinimumPointDaylightFactor", ReportGlobals.RM.GetString("DaylightReport_MinimumPointDaylightFactor"))
        ReportGlobals.AddParameter("MaximumPointDaylightFactor", ReportGlobals.RM.GetString("DaylightReport_MaximumPointDaylightFactor"))
        ReportGlobals.AddParameter("AverageLuxLevel", ReportGlobals.RM.GetString("DaylightReport_AverageLuxLevel"))
        ReportGlobals.AddParameter("AverageDaylightFactor", ReportGlobals.RM.GetString("DaylightReport_AverageDaylightFactor"))
        ReportGlobals.AddParameter("BuildingElementName", ReportGlobals.RM.GetString("DaylightReport_BuildingElementName"))

        ReportGlobals.AddParameter("Area", ReportGlobals.FmtStr("DaylightReport_Area", TU.GetUnitString))
        ReportGlobals.AddParameter("Ref", ReportGlobals.RM.GetString("DaylightReport_Ref"))
        ReportGlobals.AddParameter("Trans", ReportGlobals.RM.GetString("DaylightReport_Trans"))
        ReportGlobals.AddParameter("Outer", ReportGlobals.RM.GetString("DaylightReport_Outer"))
        ReportGlobals.AddParameter("Inner", ReportGlobals.RM.GetString("DaylightReport_Inner"))


        ReportGlobals.AddParameter("OverallResults", ReportGlobals.RM.GetString("DaylightReport_OverallResults"))
        ReportGlobals.AddParameter("MaterialProperties", ReportGlobals.RM.GetString("DaylightReport_MaterialProperties"))
        ReportGlobals.AddParameter("SurfacePropertiesWarning", ReportGlobals.RM.GetString("DaylightReport_SurfacePropertiesWarning"))
        ReportGlobals.AddParameter("Uniformity", ReportGlobals.RM.GetString("DaylightReport_Uniformity"))
        ReportGlobals.AddParameter("PercentAboveBaseLabel", ReportGlobals.RM.GetString("DaylightReport_PercentAboveBaseLabel"))
        ReportGlobals.AddParameter("NoDaylightResultsZones", _NoDaylightResults)
        ' The flag lets the report show the no-results text only when at least one zone lacked
        ' results.
        ReportGlobals.AddParameter("DisplayNoDaylightResultsString", NoDaylightResults)
        ReportGlobals.AddParameter("CalculationName", ReportGlobals.RM.GetString("DaylightReport_CalculationName"))

        ' Unlike the range report, only the local reference is dropped here; ReportGlobals.t3dDoc
        ' keeps its value.
        If Not ReportGlobals.ClientField = reportEnums.LaunchClient.Tas3D AndAlso Not doc Is Nothing Then
            doc.Close()
            ClearCOMObject(doc)
            doc = Nothing
        End If

        ' Progress stops at 95 rather than 100.
        _pct = 95
        _genThread.ReportProgress(_pct)

        Return True
    End Function

    ''' <summary>
    ''' Keeps zones whose lux result array for this calculation is non-empty, in the order of
    ''' AllZones.
    ''' </summary>
    Public Function ExtractZonesFromCalculation(ByVal calc As TAS3D.WrLW_Calculation, ByVal AllZones As IEnumerable(Of Zone)) As List(Of Zone)
        Dim output = New List(Of Zone)
        'iterate all zones and find which are valid (i.e which have data)
        For Each zone As Zone In AllZones
            If calc.GetLuxResults(zone).Length > 0 Then
                output.Add(zone)
            End If
        Next
        Return output
    End Function
    ''' <summary>
    ''' Zones are fetched by index starting at 1 and collection stops at the first index for which
    ''' GetZone returns Nothing.
    ''' </summary>
    Public Function GetAllZonesInFile(ByRef doc As TAS3D.T3DDocument) As List(Of TAS3D.Zone)
        Dim owutput = New List(Of TAS3D.Zone)
        Dim zoneindex = 1
        'iterate zone count to make list
        Dim zone As TAS3D.Zone = doc.Building.GetZone(zoneindex)
        While zone IsNot Nothing
            owutput.Add(zone)
            zoneindex += 1
            zone = doc.Building.GetZone(zoneindex)
        End While
        Return owutput
    End Function


#End Region

End Module
