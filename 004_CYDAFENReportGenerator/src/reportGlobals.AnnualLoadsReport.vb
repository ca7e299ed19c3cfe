' Builds the annual loads report from one or more TSD simulation files, following the options on
' the annual loads panel. CreateAnnualLoadsReport gathers the zones marked for export and opens
' each .tsd file read only alongside the shared tsdDoc. It checks that all files cover the same
' day range and adds eight daily results per matched zone into ZoneAnnualLoads objects. From these
' it builds annual, monthly, weekly and daily objAnnual rows per zone plus building-wide period
' summaries, converts them to display units and passes them, with label parameters, to the
' embedded RDLC report. The documents it opened are released before the per-model option XML is
' written.
Imports CYDAFEN.ReportGenerator.data
Imports System.Xml.Serialization
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Resources
Imports TasConv
Imports CYDAFEN.Controls


Partial Public Module reportGlobals

#Region "Annual Loads"

    ''' <summary>
    ''' Returns False when an option set cannot be decoded or a file cannot be opened read only.
    ''' Throws when the files disagree on their day range. Returns True once data sources,
    ''' parameters and XML are written. Relies on module state: optionsPanel, tsdDoc, FilesList,
    ''' ReportViewer, genThread and RM.
    ''' </summary>
    Private Function CreateAnnualLoadsReport(reportFilePath As String) As Boolean
        Dim als As pnlTSDAnnualLoads
        ' The cast throws if optionsPanel holds any other panel type, so this routine only works
        ' with the annual loads panel.
        als = CType(optionsPanel, pnlTSDAnnualLoads)
        ' Progress starts at 5. The stages below add 40, 30, 5 and 10, then 5 per model while
        ' writing XML.
        Dim currentProgress As Double = 5
        Dim annualArray As New List(Of TSD.ZoneData)
        Dim Results As New Dictionary(Of String, objPeakLoad)
        Dim TsdList As New List(Of TSD.TSDDocument)
        Dim filelist As New List(Of String)
        Dim ZoneNames As New List(Of String)
        Dim bm As New NaturalComparer
        Dim MonthlyVal As Boolean = False
        Dim WeeklyVal As Boolean = False
        Dim DailyVal As Boolean = False
        Dim ALWeekly As Boolean = False
        Dim ALMonthly As Object = Nothing
        Dim ALDaily As Object = Nothing
        Dim copyDaily As Boolean = False
        Dim copyMonthly As Boolean = False
        Dim copyWeekly As Boolean = False

        ' Each output option yields three flags. For als.monthly, MonthlyVal turns on the per-zone
        ' monthly rows, WeeklyVal decides whether those rows reach the report, and DailyVal turns
        ' on the building monthly summary. The next two calls split als.weekly and als.daily the
        ' same way, in the order compute, add to report, summarise.
        If AnnualLoadsMod.ALSetOutputBooleans(als.monthly, MonthlyVal, WeeklyVal, DailyVal) = False Then Return False
        If AnnualLoadsMod.ALSetOutputBooleans(als.weekly, ALWeekly, ALMonthly, ALDaily) = False Then Return False
        If AnnualLoadsMod.ALSetOutputBooleans(als.daily, copyDaily, copyMonthly, copyWeekly) = False Then Return False

        Dim perUnitArea As Boolean = als.chkFloorArea.Checked

        ' ALsourceFiles keeps the exported zones per model path for the XML written at the end.
        ' zonesALList is keyed by zone GUID and is the lookup used to match zones in the opened
        ' TSD files. Dictionary.Add throws on a repeated model path or zone GUID.
        Dim ALsourceFiles As New Dictionary(Of String, List(Of pnlTSDAnnualLoads.ZoneItem))
        Dim zonesALList As New Dictionary(Of String, ZoneAnnualLoads)
        For Each modelItem As pnlTSDAnnualLoads.TSDItem In als.model
            Dim itemZoneList As New List(Of pnlTSDAnnualLoads.ZoneItem)
            For Each zone As pnlTSDAnnualLoads.ZoneItem In modelItem.zones.Values()
                ' Only zones ticked for export are collected; a model with none still gets an
                ' empty entry in ALsourceFiles.
                If zone.export = True Then
                    Dim al As New ZoneAnnualLoads
                    al.GUID = zone.guid
                    al.zoneName = zone.name
                    al.Multiplicity = zone.factor
                    zonesALList.Add(al.GUID, al)
                    ZoneNames.Add(al.zoneName)
                    itemZoneList.Add(zone)
                End If
            Next
            ALsourceFiles.Add(modelItem.filepath, itemZoneList)
        Next

        'read in all TSD models. Exit if any files can't be opened read only
        If Not tsdDoc Is Nothing Then TsdList.Add(tsdDoc)
        ' Only names ending in .tsd are opened; the shared tsdDoc, when present, is already first
        ' in TsdList.
        For Each file As String In FilesList
            If file.EndsWith(".tsd") Then
                ' On failure every document opened so far is released, except tsdDoc, which this
                ' routine did not open.
                If Controls.FileAccess.TryOpenFileReadOnly(file, False) = False Then
                    For Each doc As TSD.TSDDocument In TsdList
                        If Not doc Is tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(doc)
                    Next
                    Return False
                Else
                    Dim tsdFile As New TSD.TSDDocument
                    tsdFile.openReadOnly(file)
                    TsdList.Add(tsdFile)
                    If Not filelist.Contains(tsdFile.SimulationData.buildingPath) Then
                        filelist.Add(tsdFile.SimulationData.buildingPath)
                    End If
                End If
            End If
        Next
        ' Earlier data sources and parameters are cleared before this report's own are registered.
        ClearDataSources()
        ClearParameters()

        ' The floor area option picks the per-area RDLC layout; both layouts get the same two data
        ' sources, registered in the same order.
        If perUnitArea Then
            TypeField = reportEnums.ReportType.AnnualLoadsLscp
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptAnnualLoadsLscp.rdlc"
            AddDataSource("CYDAFEN_ReportGenerator_objAnnual")
            AddDataSource("CYDAFEN_ReportGenerator_objAnnualPeriodSummary")
        Else
            TypeField = reportEnums.ReportType.AnnualLoads
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptAnnualLoads.rdlc"
            AddDataSource("CYDAFEN_ReportGenerator_objAnnual")
            AddDataSource("CYDAFEN_ReportGenerator_objAnnualPeriodSummary")
        End If

        'for all TSDs
        'produce a list of all zones to collect. store the matching Tas area of the zone
        Dim AnnualFirstDay As Integer = -1
        Dim AnnualLastDay As Integer = -1
        ' The first document sets the reference days. On any mismatch, the opened documents are
        ' released before the throw, and on success all daily results below share one day range.
        For Each tsdItem As TSD.TSDDocument In TsdList
            'Check that each file is over the same time period and throw error and exit if not
            If AnnualFirstDay = -1 Then
                AnnualFirstDay = tsdItem.SimulationData.firstDay
            ElseIf Not AnnualFirstDay = tsdItem.SimulationData.firstDay Then
                For Each doc As TSD.TSDDocument In TsdList
                    If Not doc Is tsdDoc Then Controls.FileAccess.ClearCOMObject(doc)
                Next
                Throw New System.Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))
            End If
            If AnnualLastDay = -1 Then
                AnnualLastDay = tsdItem.SimulationData.lastDay
            ElseIf Not AnnualLastDay = tsdItem.SimulationData.lastDay Then
                For Each doc As TSD.TSDDocument In TsdList
                    If Not doc Is tsdDoc Then Controls.FileAccess.ClearCOMObject(doc)
                Next
                Throw New System.Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))
            End If
            'find all zones that the object model requires
            Dim zoneCount As Integer = 1
            While Not tsdItem.SimulationData.GetBuildingData().GetZoneData(zoneCount) Is Nothing
                Dim zdata As TSD.ZoneData = tsdItem.SimulationData.GetBuildingData().GetZoneData(zoneCount)
                ' Only zones whose GUID was selected are kept, and a ZoneData already in
                ' annualArray is not added twice. The zone's floor area is taken from the TSD data
                ' here.
                If zonesALList.ContainsKey(zdata.zoneGUID) And Not annualArray.Contains(zdata) Then
                    zonesALList.Item(zdata.zoneGUID).FloorArea = zdata.floorArea
                    annualArray.Add(zdata)
                End If

                zoneCount = zoneCount + 1
            End While
        Next

        'collect the daily results for these zones
        For day As Integer = AnnualFirstDay To AnnualLastDay
            ' Each matched zone appends eight daily results per simulated day to its
            ' ZoneAnnualLoads, tagged with the day number, so the period sums below can draw on
            ' any day range within AnnualFirstDay to AnnualLastDay.
            For Each zone As TSD.ZoneData In annualArray
                Dim al As ZoneAnnualLoads
                al = zonesALList.Item(zone.zoneGUID)
                al.addToHeatingArray(zone.GetDailyZoneResult(day, 5), day)
                al.addToCoolingArray(zone.GetDailyZoneResult(day, 6), day)
                al.addToHumidityArray(zone.GetDailyZoneResult(day, 22), day)
                al.addToDehumidityArray(zone.GetDailyZoneResult(day, 21), day)
                al.addToSolarArray(zone.GetDailyZoneResult(day, 7), day)
                al.addToLightingArray(zone.GetDailyZoneResult(day, 8), day)
                al.addToOccupancyArray(zone.GetDailyZoneResult(day, 14), day)
                al.addToEquipmentArray(zone.GetDailyZoneResult(day, 15), day)
            Next
            ' Spreads 40 progress points over the simulated days; for days 1 to 365 each day adds
            ' 40/365, about 0.11.
            currentProgress = currentProgress + (1 / (AnnualLastDay - AnnualFirstDay + 1) * 40)
            genThread.ReportProgress(currentProgress)
        Next

        'Produce an annual summary of these zones and store into the annual results collection
        Dim annualLoadsResults As New Collection
        ' Names are sorted with NaturalComparer before being handed to ALSetInformation with every
        ' row.
        ZoneNames.Sort(bm)
        Dim resultPeriod As objAnnual.LoadPeriod = objAnnual.LoadPeriod.Annual
        Dim resultStart As Integer = 0
        Dim resultEnd As Integer = 0
        ' partialLoadsSummary holds one building-wide objAnnual per period, keyed by LoadPeriod.
        ' Each zone's period row is added into the matching entry.
        Dim partialLoadsSummary As New Dictionary(Of objAnnual.LoadPeriod, objAnnual)
        ' When DailyVal is set, summary entries are pre-created for every month from the month of
        ' the first day to the month of the last day.
        Dim monthStart As Integer = AnnualLoadsMod.ALGetMonthInteger(AnnualFirstDay)
        Dim monthEnd As Integer = AnnualLoadsMod.ALGetMonthInteger(AnnualLastDay)
        If DailyVal = True Then
            For month As Integer = monthStart To monthEnd
                Dim alb As New objAnnual
                alb.ResultPeriod = month
                alb.Category = objAnnual.TimePeriod.Monthly
                partialLoadsSummary.Add(alb.ResultPeriod, alb)
            Next
        End If

        If ALDaily Then
            ' Weeks are numbered by rounding day/7 up, so day 1 falls in week 1 and day 365 in
            ' week 53 (365/7 is about 52.14). The week number plus 12 is the LoadPeriod key, and
            ' the Week53 entry is flagged partial.
            Dim weekStart As Integer = Math.Ceiling(AnnualFirstDay / 7)
            Dim weekEnd As Integer = Math.Ceiling(AnnualLastDay / 7)
            For week As Integer = weekStart To weekEnd
                Dim alb As New objAnnual
                alb.ResultPeriod = week + 12
                alb.Category = objAnnual.TimePeriod.Weekly
                If alb.ResultPeriod = objAnnual.LoadPeriod.Week53 Then
                    alb.partialData = True
                End If
                partialLoadsSummary.Add(alb.ResultPeriod, alb)
            Next
        End If

        ' Daily summary entries use day + 65 as the LoadPeriod key, the same key computed for each
        ' zone's daily rows below.
        If copyWeekly = True Then
            For day As Integer = AnnualFirstDay To AnnualLastDay
                Dim alb As New objAnnual
                alb.ResultPeriod = day + 65
                alb.Category = objAnnual.TimePeriod.Daily
                partialLoadsSummary.Add(alb.ResultPeriod, alb)
            Next
        End If

        ' Each selected zone produces an annual row and, depending on the flags, monthly, weekly
        ' and daily rows. Its annual row is added after its period rows.
        For Each kvp As KeyValuePair(Of String, ZoneAnnualLoads) In zonesALList
            Dim zone As ZoneAnnualLoads = kvp.Value
            Dim annualZone As New objAnnual
            AnnualLoadsMod.ALSetInformation(annualZone, zone, AnnualFirstDay, AnnualLastDay, objAnnual.LoadPeriod.Annual, ZoneNames)
            ' The annual row is flagged partial unless the run covers days 1 to 365 exactly.
            If AnnualFirstDay > 1 Or AnnualLastDay <> 365 Then
                annualZone.partialData = True
            End If
            If MonthlyVal Then
                For month As Integer = monthStart To monthEnd
                    Dim alb As New objAnnual
                    ' ALSetMonthlyPeriod supplies the month's LoadPeriod key and its first and
                    ' last day through resultPeriod, resultStart and resultEnd.
                    AnnualLoadsMod.ALSetMonthlyPeriod(month, resultPeriod, resultStart, resultEnd)

                    ' A month wholly outside the simulated days is skipped and its pre-created
                    ' summary entry dropped; one that only overlaps is flagged partial. For a run
                    ' of days 20 to 300, a period spanning days 1 to 31 overlaps only partly, so
                    ' both its zone row and its summary entry carry partialData.
                    If AnnualLastDay < resultStart Then
                        If DailyVal Then
                            If partialLoadsSummary.ContainsKey(resultPeriod) Then partialLoadsSummary.Remove(resultPeriod)
                        End If
                        Continue For
                    ElseIf AnnualFirstDay > resultEnd Then
                        If DailyVal Then
                            If partialLoadsSummary.ContainsKey(resultPeriod) Then partialLoadsSummary.Remove(resultPeriod)
                        End If
                        Continue For
                    ElseIf AnnualFirstDay > resultStart Or AnnualLastDay < resultEnd Then
                        alb.partialData = True
                        If DailyVal Then partialLoadsSummary.Item(resultPeriod).partialData = True
                    End If

                    ' The month's own start and end days are passed, not the clipped overlap with
                    ' the simulated range.
                    AnnualLoadsMod.ALSetInformation(alb, zone, resultStart, resultEnd, resultPeriod, ZoneNames)

                    ' Summing happens while values are still in SI units; conversion runs only
                    ' after all rows and summaries are complete.
                    If DailyVal Then AnnualLoadsMod.ALBuildingSummarySum(partialLoadsSummary.Item(resultPeriod), alb)

                    If WeeklyVal Then annualLoadsResults.Add(alb)
                Next

            End If

            ' Weekly rows follow the same pattern with ALWeekly, ALMonthly and ALDaily, except
            ' that a week starting after the last simulated day ends the loop rather than skipping
            ' one week.
            If ALWeekly Then
                Dim weekStart As Integer = Math.Ceiling(AnnualFirstDay / 7)
                Dim weekEnd As Integer = Math.Ceiling(AnnualLastDay / 7)
                For week As Integer = weekStart To weekEnd
                    Dim alb As New objAnnual
                    AnnualLoadsMod.ALSetWeeklyPeriod(week, resultPeriod, resultStart, resultEnd)
                    If AnnualLastDay < resultStart Then
                        If ALDaily Then
                            If partialLoadsSummary.ContainsKey(resultPeriod) Then partialLoadsSummary.Remove(resultPeriod)
                        End If
                        Exit For
                    ElseIf AnnualFirstDay > resultEnd Then
                        If ALDaily Then
                            If partialLoadsSummary.ContainsKey(resultPeriod) Then partialLoadsSummary.Remove(resultPeriod)
                        End If
                        Continue For
                    ElseIf AnnualFirstDay > resultStart Or AnnualLastDay < resultEnd Then
                        alb.partialData = True
                        If ALDaily Then partialLoadsSummary.Item(resultPeriod).partialData = True
                    End If
                    AnnualLoadsMod.ALSetInformation(alb, zone, resultStart, resultEnd, resultPeriod, ZoneNames)

                    ' Week 53 is flagged partial whatever its overlap with the simulated days.
                    If resultPeriod = objAnnual.LoadPeriod.Week53 Then
                        alb.partialData = True
                    End If


                    If ALDaily Then AnnualLoadsMod.ALBuildingSummarySum(partialLoadsSummary.Item(resultPeriod), alb)

                    If ALMonthly Then annualLoadsResults.Add(alb)
                Next

            End If

            ' Daily rows cover each simulated day on its own. Using day + 65 as the key lets the
            ' summary lookup find the entry created above when copyWeekly is set.
            If copyDaily Then
                For day As Integer = AnnualFirstDay To AnnualLastDay
                    Dim alb As New objAnnual
                    resultPeriod = day + 65
                    AnnualLoadsMod.ALSetInformation(alb, zone, day, day, resultPeriod, ZoneNames)
                    If copyWeekly Then AnnualLoadsMod.ALBuildingSummarySum(partialLoadsSummary.Item(resultPeriod), alb)
                    If copyMonthly Then annualLoadsResults.Add(alb)
                Next

            End If
            annualLoadsResults.Add(annualZone)

            ' Spreads 30 progress points evenly over the selected zones.
            currentProgress = currentProgress + (1 / zonesALList.Count * 30)
            genThread.ReportProgress(currentProgress)
        Next

        'convert the results ready for input into the report
        Dim ConvertHeatCool As New TasUnit
        ' Both converters are set up once and reused. Their unit strings also feed the Load and
        ' Floor_Area labels, so the labels match the converted numbers.
        Dim ConvertFloorArea As New TasUnit
        ConvertHeatCool.Init(0, 62)
        ConvertFloorArea.Init(0, 81)
        ' Each load field is converted in place, from SI to display units, by loading it with
        ' SetSIVal and reading GetDisplayVal back; floor area uses its own converter. The
        ' converted row is then handed to the report.
        For Each result As objAnnual In annualLoadsResults
            ConvertHeatCool.SetSIVal(result.Heating)
            result.Heating = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Cooling)
            result.Cooling = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Humidify)
            result.Humidify = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Dehumidify)
            result.Dehumidify = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Solar)
            result.Solar = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Lighting)
            result.Lighting = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Occupancy)
            result.Occupancy = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Equipment)
            result.Equipment = ConvertHeatCool.GetDisplayVal
            ConvertHeatCool.SetSIVal(result.Internal)
            result.Internal = ConvertHeatCool.GetDisplayVal
            ConvertFloorArea.SetSIVal(result.FloorArea)
            result.FloorArea = ConvertFloorArea.GetDisplayVal

            AddDataSourceItem(1, result)
            ' Spreads 5 progress points over the collected rows.
            currentProgress = currentProgress + (1 / annualLoadsResults.Count * 5)
            genThread.ReportProgress(currentProgress)
        Next

        'convert the summary results ready for input into the report
        If DailyVal Or ALDaily Or copyWeekly Then
            ' Summary entries are converted the same way, once each. They exist only when one of
            ' the three summary flags created them.
            For Each kvp As KeyValuePair(Of objAnnual.LoadPeriod, objAnnual) In partialLoadsSummary
                Dim result As objAnnual = kvp.Value
                ConvertHeatCool.SetSIVal(result.Heating)
                result.Heating = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Cooling)
                result.Cooling = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Humidify)
                result.Humidify = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Dehumidify)
                result.Dehumidify = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Solar)
                result.Solar = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Lighting)
                result.Lighting = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Occupancy)
                result.Occupancy = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Equipment)
                result.Equipment = ConvertHeatCool.GetDisplayVal
                ConvertHeatCool.SetSIVal(result.Internal)
                result.Internal = ConvertHeatCool.GetDisplayVal
                ConvertFloorArea.SetSIVal(result.FloorArea)
                result.FloorArea = ConvertFloorArea.GetDisplayVal

                AddDataSourceItem(2, result)
                currentProgress = currentProgress + (1 / partialLoadsSummary.Count * 10)
                genThread.ReportProgress(currentProgress)
            Next
        Else
            ' With no summary flags, the 10 points reserved for summaries are added in one step,
            ' so the progress total stays the same.
            currentProgress = currentProgress + 10
            genThread.ReportProgress(currentProgress)
        End If

        AddParameter("FilePath", reportFilePath)
        ' The file name is the text after the last slash once backslashes are turned into slashes,
        ' so reports\annual.pdf gives annual.pdf.
        AddParameter("FileName", reportFilePath.Replace("\", "/").Split("/"c).Last)
        ' Heading and column labels are read from the resource manager; the zone name label reuses
        ' the BB101_ZoneName string.
        AddParameter("ReportName", RM.GetString("AL_ReportName"))
        AddParameter("GraphName", RM.GetString("AL_GraphName"))
        AddParameter("Heating", RM.GetString("AL_Heating"))
        AddParameter("Cooling", RM.GetString("AL_Cooling"))
        AddParameter("Humidify", RM.GetString("AL_Humidify"))
        AddParameter("Dehumidify", RM.GetString("AL_Dehumidify"))
        AddParameter("Solar", RM.GetString("AL_Solar"))
        AddParameter("Lighting", RM.GetString("AL_Lighting"))
        AddParameter("Occupancy", RM.GetString("AL_Occupancy"))
        AddParameter("Equipment", RM.GetString("AL_Equipment"))
        AddParameter("Internal", RM.GetString("AL_Internal"))
        AddParameter("Multiplicity", RM.GetString("AL_Multiplicity"))
        AddParameter("Zone_Name", RM.GetString("BB101_ZoneName"))
        AddParameter("Total", RM.GetString("AL_Total"))
        AddParameter("Zone_Breakdown", RM.GetString("AL_ZoneBreak"))
        AddParameter("Loads_for", RM.GetString("AL_LoadsFor"))
        AddParameter("Building_Breakdown", RM.GetString("AL_BuildingBreakdown"))
        AddParameter("TotalNoMultn", RM.GetString("AL_TotalNoMultn"))
        AddParameter("PartialDataExplanation", RM.GetString("AL_PartialData"))
        ' Floor_Area is only supplied for the per-area layout, and its Load label names both the
        ' load unit and the floor area unit.
        If perUnitArea Then
            AddParameter("Load", FmtStr("AL_LoadPerFloorArea", ConvertHeatCool.GetUnitString, ConvertFloorArea.GetUnitString))
            AddParameter("Floor_Area", FmtStr("AL_FloorArea", ConvertFloorArea.GetUnitString))
        Else
            AddParameter("Load", FmtStr("AL_Load", ConvertHeatCool.GetUnitString))
        End If

        For Each tsdItem As TSD.TSDDocument In TsdList
            ' Documents opened above are released now that all results are copied into objAnnual
            ' rows; tsdDoc is left open.
            If Not tsdItem Is tsdDoc Then Controls.FileAccess.ClearCOMObject(tsdItem)
        Next

        'create the XMLitems to be passed in. filepath instead of filename needs to be passed in.
        For Each modelItem As pnlTSDAnnualLoads.TSDItem In als.model
            ' One ALXMLItem is written per model. It records the three output options both as text
            ' and as integers, the per-area choice and that model's exported zones, and it is
            ' passed to CreateXML with the model's file path.
            Dim xmlItem As New ALXMLItem
            xmlItem.MonthlyOutput = AnnualLoadsMod.ALGetCbxString(als.monthly)
            xmlItem.WeeklyOutput = AnnualLoadsMod.ALGetCbxString(als.weekly)
            xmlItem.DailyOutput = AnnualLoadsMod.ALGetCbxString(als.daily)
            xmlItem.MonthlyOutputInteger = als.monthly
            xmlItem.WeeklyOutputInteger = als.weekly
            xmlItem.DailyOutputInteger = als.daily
            xmlItem.perUnitArea = perUnitArea
            xmlItem.ALZoneItemList = ALsourceFiles.Item(modelItem.filepath)
            CreateXML(xmlItem, GetType(ALXMLItem), "ALXMLItem", modelItem.filepath, "AL.xml", ".tsd")
            currentProgress = currentProgress + 5
            genThread.ReportProgress(currentProgress)
        Next
        ' Reached only when every file opened, the day ranges matched and all period data were
        ' built.
        Return True
    End Function
#End Region

End Module
