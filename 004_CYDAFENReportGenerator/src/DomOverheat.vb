' Builds the data sources and parameters of a domestic overheating report from a simulation
' results document. It dispatches on the spec version in the shared args object to a 2017 or a
' 2026 path. The 2017 path reads the building file for weather data and copies each exported
' zone's daily results into per-zone storage. It then runs the natural and mechanical ventilation
' calculations and fills three data sources and the label parameters itself. The 2026 path wraps
' matching zones in adapters, passes them to a report generator and copies its data sources and
' parameters across. Both paths clear earlier sources and parameters first, write an XML record of
' the exported zones and set TypeField to match the breakdown mode.
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs
Imports CYDAFEN.ReportGenerator.Data.Enums
Imports CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens
Imports TasConv

Module DomOverheat

    ''' <summary>
    ''' Dispatches on the exact Version string, "2017" or "2026". Any other value, including
    ''' Nothing, throws with a localized message. Each path reads args again on its own.
    ''' </summary>
    Public Function CreateDomOverheatReport(TM59BWorker as System.ComponentModel.BackgroundWorker)
        Dim DomOverheatArgs As pnlDomOverheatArgClass = TryCast(args, pnlDomOverheatArgClass)

        If DomOverheatArgs Is Nothing Then
            Throw New Exception(RM.GetString("UnexpectedErrorGettingArgs"))
        End If

        If DomOverheatArgs.Version = "2017" Then
            CreateDomOverheatReport = CreateDomOverheatReport_2017(TM59BWorker)
        ElseIf DomOverheatArgs.Version = "2026" Then
            CreateDomOverheatReport = CreateDomOverheatReport_2026(TM59BWorker)
        Else
            Throw New Exception(RM.GetString("DomOverheat_UnknownSpecVersionError"))
        End If
    End Function

    ''' <summary>
    ''' Returns False without throwing when the results file or building file cannot be opened
    ''' read-only, and True once the inputs and XML are written. Progress starts at 5. Setup adds
    ''' 24, the zone loop 5, the zone table 5 and the daily copy 30, so it stands near 69 before the
    ''' ventilation results.
    ''' </summary>
    Private Function CreateDomOverheatReport_2017(TM59BWorker as System.ComponentModel.BackgroundWorker)
        ' Clearing first means the AddDataSource calls below start from an empty list, and the
        ' item indexes 1, 2 and 3 used later follow the order of those calls.
        ClearDataSources()
        ClearParameters()

        ' These become the HideNatVentResults and HideMechVentResults parameters. Each one turns
        ' True only when its zone dictionary ends up empty.
        Dim hideMechVent, bypass As Boolean
        bypass = False
        hideMechVent = False
        Dim progress As Double = 5

        Dim DomOverheatArgs As pnlDomOverheatArgClass = TryCast(args, pnlDomOverheatArgClass)

        If DomOverheatArgs Is Nothing Then
            Throw New Exception(RM.GetString("UnexpectedErrorGettingArgs"))
        End If

        Dim showWeatherTable As Boolean = DomOverheatArgs.showWeatherTable
        Dim selectedCatInt As Integer = DomOverheatArgs.selectedCatInt
        Dim strBuildCat As String = Nothing

        Dim dayByDayBreakdown As Boolean = DomOverheatArgs.dayByDayBreakdown
        Dim customWindSpeeds As Boolean = DomOverheatArgs.customWindSpeeds

        If dayByDayBreakdown Then
            TypeField = reportEnums.ReportType.DomesticOverheatingDayByDay_2017
        Else
            TypeField = reportEnums.ReportType.DomesticOverheating_2017
        End If

        Dim tsdDoc As TSD.TSDDocument

        ' A results document already held in reportGlobals is reused. Otherwise the first entry of
        ' FilesList is checked for read-only access and opened, and creation of the COM document
        ' is retried through Retry.RetryAction.
        If reportGlobals.tsdDoc Is Nothing Then
            If FileAccess.TryOpenFileReadOnly(FilesList.First, False) = False Then
                Return False
            End If
            tsdDoc = Nothing
            Retry.RetryAction(Sub() tsdDoc = New TSD.TSDDocument, 5, 100)
            tsdDoc.openReadOnly(FilesList.First)
        Else
            tsdDoc = reportGlobals.tsdDoc
        End If
        'get general data from TSD file
        Dim sdata As TSD.SimulationData
        Dim firstday As Integer = 0
        Dim lastday As Integer = 0

        sdata = tsdDoc.SimulationData
        firstday = sdata.firstDay
        lastday = sdata.lastDay

        ' The analysis needs every day of the year. A run from day 1 to 365 passes, while 1 to 364
        ' or 2 to 365 throws with both day numbers, after the document is released and the shared
        ' reference is cleared.
        If firstday > 1 Or lastday < 365 Then
            FileAccess.ClearCOMObject(tsdDoc)
            reportGlobals.tsdDoc = Nothing
            Throw New Exception(FmtStr("DomOverheat_TSDNotWholeYearError", firstday.ToString, lastday.ToString))
        End If

        ' The building file path comes from the results document, not from args. If that file
        ' cannot be opened, the results document is released and False is returned.
        Dim TBDFile As String = sdata.buildingPath

        If FileAccess.TryOpenFileReadOnly(TBDFile, False) = False Then
            FileAccess.ClearCOMObject(tsdDoc)
            tsdDoc = Nothing
            Return False
        End If

        Dim TBDDoc As TBD.TBDDocument
        TBDDoc = New TBD.TBDDocument
        TBDDoc.openReadOnly(TBDFile)

        ' The array has 365 elements, indexes 0 to 364, one for each day of the year.
        Dim tm52outdoortemps(364) As Single
        Dim CategoryLabel As String = Nothing
        Dim collection As New Collection

        ' The code reads strBuildCat, tm52outdoortemps, collection and CategoryLabel after this
        ' call. The temperatures feed the natural ventilation calculation, the collection fills
        ' the first data source, and the two strings become the Building_Cat and ChartTitle
        ' parameters.
        TM52Mod.calculateTM52WeatherData(TBDDoc, selectedCatInt, strBuildCat, tm52outdoortemps, collection, CategoryLabel, TM52Mod.OverheatingAnalysisType.DomOverheat)
        AddDataSource("CYDAFEN_ReportGenerator_objDFESAdaptiveTemp")

        For Each item As Object In collection
            AddDataSourceItem(1, item)
        Next

        progress += 24 ' Initial setup
        TM59BWorker.ReportProgress(progress)

        ' All the dictionaries here are keyed by zone GUID. That key links the chosen zones to the
        ' results document's zones in the daily copy loop.
        Dim natVentZones As Dictionary(Of String, ObjDFES) = New Dictionary(Of String, ObjDFES)()
        Dim mechVentZones As Dictionary(Of String, objDomOverheatMechVent) = New Dictionary(Of String, objDomOverheatMechVent)()
        Dim TSDzoneData As Dictionary(Of String, TSD.ZoneData) = New Dictionary(Of String, TSD.ZoneData)()
        Dim outputZoneList As List(Of pnlDomOverheat.ZoneItem) = New List(Of pnlDomOverheat.ZoneItem)()
        Dim DOResults As Dictionary(Of String, DFESLoadsStorage) = New Dictionary(Of String, DFESLoadsStorage)()

        Dim natVentDayByDay As Collection = New Collection()
        Dim mechVentDayByDay As Collection = New Collection()

        Dim zoneList As New List(Of String)
        Dim ns As NaturalComparer = New NaturalComparer()


        ' Only zones flagged export are processed, and adding the same GUID twice would make
        ' Dictionary.Add throw. Progress still advances for skipped zones: with 4 zones each step
        ' adds 1/4*5 = 1.25, so the loop adds 5 in total.
        For Each kvp As pnlDomOverheat.ZoneItem In DomOverheatArgs.model.Values
            If kvp.export Then
                Dim model = kvp.name
                Dim guid = kvp.guid
                Dim zoneStorage As New DFESLoadsStorage(model, guid, kvp.windspeed)

                ' Set to False for each zone before the room-use call, and IsBedroom is read from
                ' it afterwards.
                Dim BedroomBool As Boolean = False

                ' systemTypeInt 0 selects natural ventilation. Every other value, not just 1, is
                ' treated as mechanical ventilation.
                If kvp.systemTypeInt = 0 Then
                    'NaturalVent ZoneData object constructor
                    Dim zoneData As New ObjDFES
                    zoneData.ZoneName = kvp.name
                    zoneData.WindSpeed = kvp.windspeed
                    zoneData.RoomUse = TM52Mod.setDomOverheatRoomUseString(kvp.roomUseInt, BedroomBool)
                    zoneData.IsBedroom = BedroomBool

                    zoneStorage.systemType = BB101SystemType.NaturalVent

                    natVentZones.Add(kvp.guid, zoneData)
                Else
                    'MechVent ZoneData Object Constructor
                    Dim zoneData2 As New objDomOverheatMechVent
                    zoneData2.ZoneName = kvp.name
                    zoneData2.WindSpeed = kvp.windspeed
                    zoneData2.RoomUse = TM52Mod.setDomOverheatRoomUseString(kvp.roomUseInt, BedroomBool)
                    zoneData2.IsBedroom = BedroomBool

                    zoneStorage.systemType = BB101SystemType.MechVent

                    mechVentZones.Add(kvp.guid, zoneData2)
                End If


                ' Every exported zone gets a storage entry whatever its system type, and its
                ' systemType records which branch built it.
                DOResults.Add(kvp.guid, zoneStorage)
                zoneList.Add(kvp.name)
                outputZoneList.Add(kvp)
            End If
            progress += 1 / DomOverheatArgs.model.Values.Count * 5
            TM59BWorker.ReportProgress(progress)
        Next

        ' The name list is sorted with NaturalComparer before both calculation calls receive it.
        zoneList.Sort(ns)

        Dim idX As Integer = 1
        ' Zones are numbered from 1 and read until GetZoneData returns Nothing. When two zones
        ' share a GUID, only the first is kept.
        While tsdDoc.SimulationData.GetBuildingData.GetZoneData(idX) IsNot Nothing
            Dim tsdZone As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(idX)
            If Not TSDzoneData.ContainsKey(tsdZone.zoneGUID) Then
                TSDzoneData.Add(tsdZone.zoneGUID, tsdZone)
            End If
            idX += 1
        End While

        progress += 5 'getTSDData
        TM59BWorker.ReportProgress(progress)

        'storage of tsd data into DOResults Dict

        For i As Integer = 1 To 365
            ' For each of the 365 days, every selected zone's daily results are copied into its
            ' storage. Results requested with codes 1 and 2 go into temperature slots 1 and 2 for
            ' that day, and code 14 goes to calculateOccHours.
            For Each DOkvp As KeyValuePair(Of String, DFESLoadsStorage) In DOResults
                If Not TSDzoneData.ContainsKey(DOkvp.Key) Then
                    FileAccess.ClearCOMObject(TBDDoc)
                    If reportGlobals.tsdDoc Is Nothing Then FileAccess.ClearCOMObject(tsdDoc)
                End If
                Dim tsdzone As TSD.ZoneData = TSDzoneData(DOkvp.Key)
                Dim zoneStorage As DFESLoadsStorage
                zoneStorage = DOkvp.Value
                zoneStorage.addToTemperatureArray(tsdzone.GetDailyZoneResult(i, 1), i, 1)
                zoneStorage.addToTemperatureArray(tsdzone.GetDailyZoneResult(i, 2), i, 2)
                zoneStorage.calculateOccHours(tsdzone.GetDailyZoneResult(i, 14), i)
            Next


            ' Over the 365 days this adds 30 in total.
            progress += (1 / 365) * 30
            TM59BWorker.ReportProgress(progress)
        Next

        ' This data source is added even when there are no natural ventilation zones, in which
        ' case bypass becomes True instead.
        AddDataSource("CYDAFEN_ReportGenerator_ObjDFESNatVent")
        If natVentZones.Count > 0 Then
            ' When dayByDayBreakdown is set, the calculation fills natVentDayByDay, and those rows
            ' are added instead of one summary object per zone.
            TM52Mod.calculateDomOverheatingNatVentResults(natVentZones, DOResults, tm52outdoortemps, progress, zoneList, dayByDayBreakdown, natVentDayByDay, TM59BWorker)
            If dayByDayBreakdown = False Then
                For Each ZoneData As ObjDFES In natVentZones.Values
                    AddDataSourceItem(2, ZoneData)
                    progress += 1 / natVentZones.Count * 4
                    TM59BWorker.ReportProgress(progress)
                Next
            Else
                For Each ZoneData As ObjDFES In natVentDayByDay
                    AddDataSourceItem(2, ZoneData)
                    progress += 1 / natVentDayByDay.Count * 4
                    TM59BWorker.ReportProgress(progress)
                Next
            End If
        Else
            ' A fixed 12 is added in place of the calculation and row loops.
            bypass = True
            progress += 12
            TM59BWorker.ReportProgress(progress)
        End If

        ' Mirrors the natural ventilation block. Source 3 is always added, rows come from
        ' mechVentDayByDay in day-by-day mode, and hideMechVent is set when there are no such
        ' zones.
        AddDataSource("CYDAFEN_ReportGenerator_objDomOverheatMechVent")
        If mechVentZones.Count > 0 Then
            TM52Mod.calculateDomOverheatingMechVentResults(mechVentZones, DOResults, progress, zoneList, dayByDayBreakdown, mechVentDayByDay, TM59BWorker)
            If dayByDayBreakdown = False Then

                For Each zone As objDomOverheatMechVent In mechVentZones.Values
                    AddDataSourceItem(3, zone)
                    progress += 1 / mechVentZones.Count * 4
                    TM59BWorker.ReportProgress(progress)
                Next
            Else
                For Each zone As objDomOverheatMechVent In mechVentDayByDay
                    AddDataSourceItem(3, zone)
                    progress += 1 / mechVentDayByDay.Count * 4
                    TM59BWorker.ReportProgress(progress)
                Next
            End If
        Else
            hideMechVent = True
            progress += 12
            TM59BWorker.ReportProgress(progress)
        End If

        ' The same unit object formats both MechVentC1 and C2, so both labels show the same value
        ' and unit string.
        Dim C1 As TasUnit = New TasUnitClass
        C1.Init(26, 21)

        Dim WindSpeedUnit As New TasUnitClass
        WindSpeedUnit.Init(1, 32)
        ' WindSpeedUnit supplies only the unit label for the wind speed column.
        Dim WindUnitStr As String = WindSpeedUnit.GetUnitString

        AddParameter("FilePath", FilePath)
        AddParameter("TSDNameLabel", RM.GetString("SimulationResultsFile"))
        ' Backslashes are replaced before splitting, so a\b\house.tsd yields house.tsd. The
        ' building file name is built the same way.
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/"c).Last)
        AddParameter("TBDNameLabel", RM.GetString("BuildingDesignerFile"))
        AddParameter("FileNameTBD", TBDFile.Replace("\", "/").Split("/"c).Last)
        AddParameter("ProjectDetailsTitle", RM.GetString("ProjectDetails"))
        AddParameter("DateLabel", RM.GetString("DateLabel"))
        AddParameter("Day", RM.GetString("Day"))
        AddParameter("theta_ed", RM.GetString("DFES_theta_ed"))
        AddParameter("theta_rm", RM.GetString("DFES_theta_rm"))
        AddParameter("theta_max", RM.GetString("DFES_theta_max"))
        AddParameter("theta_upp", RM.GetString("DFES_theta_upp"))
        AddParameter("WeatherData", RM.GetString("DomOverheat_WeatherData"))
        AddParameter("Show_Weather_Table", showWeatherTable)
        AddParameter("Building_Cat", strBuildCat)
        AddParameter("Building_Cat_Label", RM.GetString("DFES_lblBuildingCat"))
        AddParameter("ReportName", RM.GetString("ReportName_DomesticOverheating_2017"))
        AddParameter("RoomUse", RM.GetString("DomOverheat_RoomUse"))
        AddParameter("OccupiedHours", RM.GetString("DFES_OccupiedHours"))
        AddParameter("MaxExceedNightHours", RM.GetString("DomOverheat_MaxExceedNightHours"))
        AddParameter("HideNatVentResults", bypass)
        AddParameter("HideMechVentResults", hideMechVent)
        AddParameter("MechVentC1", FmtStr("DomOverheat_MechVentC1", CStr(C1.GetDisplayVal()), C1.GetUnitString()))
        AddParameter("HoursExceedance", RM.GetString("DFES_HoursExceedance"))
        AddParameter("C2", FmtStr("DomOverheat_C2", CStr(C1.GetDisplayVal()), C1.GetUnitString()))
        AddParameter("WindSpeedUnit", WindUnitStr)
        AddParameter("WindSpeed", RM.GetString("DFES_WindSpeed"))
        AddParameter("ShowWindSpeed", customWindSpeeds)

        ' The day-by-day and annual layouts need different label sets. IncorrectZoneSetup is set
        ' in both branches, each with its own message key.
        If dayByDayBreakdown Then
            AddParameter("ResultsTitle", RM.GetString("DFES_DayByDayReportLabel"))
            AddParameter("Total", RM.GetString("DFES_Total"))
            AddParameter("PeakOp", RM.GetString("DFES_PeakOp"))
            AddParameter("NightHours", RM.GetString("DomOverheat_NightHours"))
            AddParameter("DayByDayOccupiedHours", RM.GetString("DomOverheat_OccupiedHours"))
            AddParameter("IncorrectZoneSetup", RM.GetString("DomOverheat_IncorrectZoneSetupDay"))
            AddParameter("SystemType", RM.GetString("DomOverheat_SystemType"))
            AddParameter("NatVentSysType", RM.GetString("pnlDomOverheat_NatVent"))
            AddParameter("MechVentSysType", RM.GetString("pnlDomOverheat_MechVent"))
        Else
            AddParameter("NatVentResultsTitle", RM.GetString("DomOverheat_NatVentResultsTitle"))
            AddParameter("MechVentResultsTitle", RM.GetString("DomOverheat_MechVentResultsTitle"))
            AddParameter("AnnualOccupiedHours", RM.GetString("DomOverheat_AnnualOccupiedHours"))
            AddParameter("IncorrectZoneSetup", RM.GetString("DomOverheat_IncorrectZoneSetup"))
            AddParameter("ZoneName", RM.GetString("DFES_ZoneName"))
            AddParameter("theta_comf", RM.GetString("DFES_theta_comf"))
            AddParameter("TemperatureAxis", RM.GetString("Temperature_C"))
            AddParameter("ChartTitle", RM.GetString("DFES_WeatherChartTitlePrefix") & " " & CategoryLabel)
            AddParameter("MaxExceedableHours", RM.GetString("DFES_MaxExceedableHours"))
            AddParameter("AnnualNightHours", RM.GetString("DomOverheat_AnnualNightHours"))

            AddParameter("Result", RM.GetString("DFES_Result"))
        End If

        ' The XML item takes outputZoneList, which holds the exported zones in args order rather
        ' than in the naturally sorted zoneList order, together with the whole args object and
        ' spec version "2017".
        CreateXML(New DomOverheatXMLItem() With {.DomOverheatZoneList = outputZoneList, .DomOverheatArgsClass = DomOverheatArgs, .SpecVersion = "2017"}, GetType(DomOverheatXMLItem), "DomOverheatXMLItem", FilePath, "DomOv2.xml", ".tsd")

        progress += 2
        TM59BWorker.ReportProgress(progress)

        ' Both COM documents are released before returning True.
        FileAccess.ClearCOMObject(TBDDoc)
        TBDDoc = Nothing

        FileAccess.ClearCOMObject(tsdDoc)
        tsdDoc = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Unlike the 2017 path, this one reads no building file or weather data. TypeField is set only
    ''' at the end, after generation has succeeded.
    ''' </summary>
    Private Function CreateDomOverheatReport_2026(TM59BWorker As System.ComponentModel.BackgroundWorker) As Boolean

        ClearDataSources()
        ClearParameters()

        Dim DomOverheatArgs As pnlDomOverheatArgClass = TryCast(args, pnlDomOverheatArgClass)
        If DomOverheatArgs Is Nothing Then
            Throw New Exception(RM.GetString("UnexpectedErrorGettingArgs"))
        End If

        ' Open TSD (no need for weather pre-calcs)
        Dim tsdDoc As TSD.TSDDocument
        If reportGlobals.tsdDoc Is Nothing Then
            If FileAccess.TryOpenFileReadOnly(FilesList.First, False) = False Then
                Return False
            End If
            tsdDoc = Nothing
            Retry.RetryAction(Sub() tsdDoc = New TSD.TSDDocument, 5, 100)

            tsdDoc.openReadOnly(FilesList.First)
        Else
            tsdDoc = reportGlobals.tsdDoc
        End If

        ' Build TM59ArgsModern list for exported zones
        Dim modernArgs As New List(Of CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59ArgsModern)()

        ' Each exported zone is matched to a results zone by GUID, ignoring case. The search stops
        ' at the first match or when GetZoneData returns Nothing.
        For Each kvp As CYDAFEN.ReportGenerator.pnlDomOverheat.ZoneItem In DomOverheatArgs.model.Values
            If Not kvp.export Then Continue For

            ' Find matching TSD zone by GUID
            Dim tsdZone As TSD.ZoneData = Nothing
            Dim zi As Integer = 1
            While tsdZone Is Nothing AndAlso tsdDoc.SimulationData.GetBuildingData.GetZoneData(zi) IsNot Nothing
                Dim z As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(zi)
                If String.Equals(z.zoneGUID, kvp.guid, StringComparison.OrdinalIgnoreCase) Then
                    tsdZone = z
                End If
                zi += 1
            End While

            ' Wrap TSD zone in adapter and create modern args
            If tsdZone IsNot Nothing Then
                ' Zones with no match in the results document are skipped without an error. The
                ' check below throws only if none match.
                Dim zoneAdapter As New CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.ZoneDataAdapter(tsdZone)
                ' The stored integers are cast straight to the enum types, and CType does not
                ' check that a value is a defined member.
                Dim roomUse As TM59RoomUse = CType(kvp.roomUseInt, TM59RoomUse)
                Dim sysType As TM59SystemType = CType(kvp.systemTypeInt, TM59SystemType)
                Dim catEnum As AdaptiveOverheatBuildingCat = CType(DomOverheatArgs.selectedCatInt, AdaptiveOverheatBuildingCat)

                Dim tm59args As New CYDAFEN.ReportGenerator.Data.CalculationClasses.TSDCalcs.TM59ArgsModern(
                    zoneAdapter,
                    roomUse,
                    sysType,
                    catEnum
                )
                ' Wind speed is set to 0.1 for every zone, because kvp.windspeed is not read on
                ' this path. A missing ceiling fan speed becomes 0.
                tm59args.WindSpeed = 0.1F
                tm59args.CeilingFanSpeed = CSng(If(kvp.CeilingFanSpeed.HasValue, kvp.CeilingFanSpeed.Value, 0.0))

                modernArgs.Add(tm59args)
            End If
        Next

        ' When no zone is usable, a document opened by this method is released before throwing,
        ' while a shared reportGlobals document is left open.
        If modernArgs.Count = 0 Then
            If reportGlobals.tsdDoc Is Nothing Then
                FileAccess.ClearCOMObject(tsdDoc)
                tsdDoc = Nothing
            End If
            Throw New ArgumentException("No valid/exported zones found for TM59:2026.")
        End If

        ' Generate report data and load data source/parameters
        Dim reportGen As New CYDAFEN.ReportGenerator.Data.Reports.ReportGeneration.TSDGens.TM59ReportGen_2026(
            tsdDoc,
            modernArgs,
            FilePath,
            CType(DomOverheatArgs.selectedCatInt, AdaptiveOverheatBuildingCat),
            DomOverheatArgs.dayByDayBreakdown,
            DomOverheatArgs.showWeatherTable
        )
        ' GenerateReportData is passed Nothing. Its data sources and parameters are then copied in
        ' order into this module's lists.
        reportGen.GenerateReportData(Nothing)

        For Each ds As Microsoft.Reporting.WinForms.ReportDataSource In reportGen.DataSourceList
            AddDataSource(ds)
        Next
        For Each param As Microsoft.Reporting.WinForms.ReportParameter In reportGen.ParametersList
            AddParameter(param)
        Next

        ' Create Report XML - need to include exported zones

        Dim tm59Xml As New CYDAFEN.ReportGenerator.DomOverheatXMLItem() With {.DomOverheatZoneList = DomOverheatArgs.model.Values.Where(Function(x) x.export).ToList(), .DomOverheatArgsClass = DomOverheatArgs, .SpecVersion = "2026"}
        ' The exported zones are taken straight from args, so zones skipped above for lacking a
        ' GUID match still appear in the XML.
        CreateXML(
            tm59Xml,
            GetType(CYDAFEN.ReportGenerator.DomOverheatXMLItem), "DomOverheatXMLItem",
            FilePath,
            "DomOv2.xml", ".tsd"
        )

        FileAccess.ClearCOMObject(tsdDoc)
        tsdDoc = Nothing

        ' Set the report type matching the breakdown used
        If reportGen.DayByDayBreakdown Then
            ' The report type follows the generator's DayByDayBreakdown, which was built from the
            ' args flag.
            TypeField = reportEnums.ReportType.DomesticOverheatingDayByDay_2026
        Else
            TypeField = reportEnums.ReportType.DomesticOverheating_2026
        End If

        Return True
    End Function

End Module
