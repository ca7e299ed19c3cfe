' Builds report data for a local report viewer from simulation results. The peak loads report
' takes the zones marked for export in the options panel and opens every .tsd file in FilesList.
' It checks that all files share one simulation period, then scans the chosen days hour by hour
' for each zone's peak heating and cooling load and for the building-wide peak of the factored
' hourly sums. Floor areas come from the building files the simulations name, values go through
' unit converters, and the results become report items and parameters, with settings saved per
' file as XML. The zone loads report lists the zones of one building.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms
Imports CYDAFEN.Controls
Imports TAS3D
Imports CYDAFEN.ReportGenerator.Data
Imports Microsoft.Reporting.WinForms

Partial Public Module reportGlobals

#Region "Generate Report Functions"

#Region "Peak Loads Report"

#Region "Report Functions"

    ''' <summary>
    ''' Returns False when a .tsd file cannot be opened. It throws for mismatched periods,
    ''' out-of-range days or an unreadable building file, and in each of these cases it first
    ''' releases the simulation documents already opened. Otherwise it returns True once the report
    ''' data, parameters and XML settings are in place.
    ''' </summary>
    Private Function CreatePeakLoadsReport(ByVal path As String) As Boolean

        ' optionsPanel must be a pnlTSDPeakLoads here, or CType throws.
        Dim PeakLoadsGlobals As pnlTSDPeakLoads = CType(optionsPanel, pnlTSDPeakLoads)

        ' Progress starts at 5. When the whole simulated period is selected, later steps add 90
        ' more: 5 for zones, 5 for documents, 50 and 4 spread over days, 15 for buildings, then 4,
        ' 4 and 3.
        Dim currentprogress As Double = 5

        'ZoneData List (for all zones selected)
        Dim ZoneDataL As New List(Of TSD.ZoneData)

        'Temp Lists for every Zone Selected
        Dim TempHeatingPeakLoadsL As New Dictionary(Of String, objPeakLoad)
        ' Both dictionaries are keyed by zone GUID and always get the same keys, so a key check on
        ' one stands for the other.
        Dim TempCoolingPeakLoadsL As New Dictionary(Of String, objPeakLoad)

        'TSDDoc List (for each zone selected)
        Dim TSDDocL As New List(Of TSD.TSDDocument)
        ' Distinct building file paths named by the opened simulations, read later for floor
        ' areas.
        Dim BuildingL As New List(Of String)

        'Start and End Days
        Dim StartDay As Integer = Integer.Parse(PeakLoadsGlobals.txtStart.Text)
        ' Integer.Parse throws a FormatException if either box does not hold a whole number.
        Dim EndDay As Integer = Integer.Parse(PeakLoadsGlobals.txtEnd.Text)


        'List of Zones
        Dim Zones As New Dictionary(Of String, List(Of pnlTSDPeakLoads.ZoneItem))

        'Output options
        Dim HO As Boolean = PeakLoadsGlobals.chkOutputHeating.Checked
        Dim CO As Boolean = PeakLoadsGlobals.chkOutputCooling.Checked

        ' A page break between the heating and cooling sections is only requested when both are
        ' output.
        Dim PageBreak As Boolean = CBool(IIf(HO And CO, True, False))

        'Factors and Output (x Zones)
        For Each item As pnlTSDPeakLoads.TSDItem In PeakLoadsGlobals.model

            ' Exported zones of this file, kept so the file's settings can be written back as XML
            ' at the end.
            Dim ZBL As New List(Of pnlTSDPeakLoads.ZoneItem)

            For Each z As pnlTSDPeakLoads.ZoneItem In item.zones.Values

                If z.export Then

                    Dim objHeat As New objPeakLoad With
                    {
                        .Number = z.number,
                        .Name = z.name,
                        .IsHeating = True,
                        .Factor = z.factor
                        }

                    Dim objCool As New objPeakLoad With
                    {
                        .number = z.number,
                        .name = z.name,
                        .IsHeating = False,
                        .Factor = z.factor
                        }

                    ' Dictionary.Add throws if the same zone GUID is exported twice, for example
                    ' from two model entries that share a zone.
                    TempHeatingPeakLoadsL.Add(z.guid, objHeat)
                    TempCoolingPeakLoadsL.Add(z.guid, objCool)

                    ZBL.Add(z)

                End If
            Next

            ' Keyed by file path, so a repeated path in the model would throw here.
            Zones.Add(item.filepath, ZBL)

            ' Each model entry adds 5 divided by the entry count, so this pass totals 5.
            currentprogress += (1 / PeakLoadsGlobals.model.Count * 5)
            genThread.ReportProgress(currentprogress)

        Next



        ' Only names ending in lowercase .tsd are opened, and other entries are skipped.
        For Each filepath As String In FilesList
            If filepath.EndsWith(".tsd") Then
                ' A file that cannot be opened makes the function return False instead of
                ' throwing, after it releases the documents opened so far.
                If Not FileAccess.TryOpenFileReadOnly(filepath, False) Then
                    'Close TSDDocumentClasses
                    For Each itm In TSDDocL
                        FileAccess.ClearCOMObject(itm)
                    Next
                    Return False
                Else
                    Dim tsdDoc As New TSD.TSDDocument
                    tsdDoc.openReadOnly(filepath)
                    TSDDocL.Add(tsdDoc)
                    ' Several simulations may share one building file, and each path is kept once.
                    If Not BuildingL.Contains(tsdDoc.SimulationData.buildingPath) Then BuildingL.Add(tsdDoc.SimulationData.buildingPath)
                End If
            End If
        Next


        'Clear report
        ClearDataSources()
        ClearParameters()

        TypeField = reportEnums.ReportType.PeakLoads

        'Load report template
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptPeakLoads.rdlc"
        ' The data source name has to match the dataset defined in the embedded rdlc template.
        AddDataSource("CYDAFEN_ReportGenerator_objPeakLoad")

        'Check Time Period
        Dim firstday As Integer = -1
        ' The value -1 means no document has been read yet. The first document sets both days, and
        ' every later one must match them.
        Dim lastday As Integer = -1

        For Each item In TSDDocL

            'Zonas de Dados de Resultados
            If firstday = -1 Then
                firstday = item.SimulationData.firstDay
            Else
                If Not firstday = item.SimulationData.firstDay Then

                    For Each itm In TSDDocL
                        FileAccess.ClearCOMObject(itm)
                    Next

                    Throw New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))
                End If
            End If

            If lastday = -1 Then
                lastday = item.SimulationData.lastDay
            Else
                If Not lastday = item.SimulationData.lastDay Then

                    For Each itm In TSDDocL
                        FileAccess.ClearCOMObject(itm)
                    Next

                    Throw New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))
                End If
            End If

            Dim i As Integer = 1
            ' Zone data is fetched from index 1 upward until the first index that returns Nothing.
            Do While item.SimulationData.GetBuildingData().GetZoneData(i) IsNot Nothing

                Dim zdata As TSD.ZoneData = item.SimulationData.GetBuildingData().GetZoneData(i)

                'verificar se zona está no Dicionário Temp.
                If TempHeatingPeakLoadsL.ContainsKey(zdata.zoneGUID) Then
                    ' Only zones exported in the panel are collected, each once even if several
                    ' documents yield it.
                    If Not ZoneDataL.Contains(zdata) Then ZoneDataL.Add(zdata)
                    'ZoneDataL = No of all zones
                    'Zones for each TSD are the zones for this TSD
                End If

                i += 1
            Loop

            ' Each document adds 5 divided by the document count.
            currentprogress += (1 / TSDDocL.Count * 5)
            genThread.ReportProgress(currentprogress)
        Next

        ' The chosen days must lie inside the shared simulation period. A StartDay after EndDay
        ' passes these checks, and the day loops below then run zero times.
        If StartDay < firstday Then
            For Each itm In TSDDocL
                FileAccess.ClearCOMObject(itm)
            Next
            Throw New Exception(RM.GetString("Error7_StartDayOutOfRange"))
        ElseIf EndDay > lastday Then
            For Each itm In TSDDocL
                FileAccess.ClearCOMObject(itm)
            Next
            Throw New Exception(RM.GetString("Error8_EndDayOutOfRange"))
        End If

        Dim SumMaxHeating As Double = 0
        Dim SumMaxCooling As Double = 0

        Dim SumMaxPerAreaHeating As Double = 0
        Dim SumMaxPerAreaCooling As Double = 0

        Dim DayHeatingPeak As Integer = -1
        Dim DayCoolingPeak As Integer = -1

        Dim HourHeatingPeak As Integer = -1
        Dim HourCoolingPeak As Integer = -1

        ' There is one slot per hour of a 365-day year. Day d, hour h maps to slot (d-1)*24 + h -
        ' 1, so day 2 hour 1 is slot 24 and day 365 hour 24 is slot 8759.
        Dim HeatingArray(8759) As Double
        Dim CoolingArray(8759) As Double

        For i = 0 To 8759
            HeatingArray(i) = 0
            CoolingArray(i) = 0
        Next


        'For every day selected..
        For d As Integer = StartDay To EndDay

            'For every zone in the TSD
            For Each zone As TSD.ZoneData In ZoneDataL


                ' Both lookups succeed because ZoneDataL only holds zones whose GUIDs are in the
                ' dictionaries.
                Dim zoneh As objPeakLoad = TempHeatingPeakLoadsL(zone.zoneGUID)
                Dim zonec As objPeakLoad = TempCoolingPeakLoadsL(zone.zoneGUID)

                'assign zone arrays

                Dim HeatLoadArray As Array = Nothing
                Dim CoolLoadArray As Array = Nothing

                ' Both temperature arrays are always read so that each peak record can store the
                ' conditions at its peak hour. The load arrays are read only for the outputs that
                ' are on.
                Dim AirTempArray As Array = zone.GetDailyZoneResult(d, 1)
                Dim RestempArray As Array = zone.GetDailyZoneResult(d, 3)

                If HO Then HeatLoadArray = zone.GetDailyZoneResult(d, 5)
                If CO Then CoolLoadArray = zone.GetDailyZoneResult(d, 6)

                ' Result arrays are read at positions 1 to 24, one for each hour of day d.
                For h As Integer = 1 To 24

                    Dim index As Integer = ((d - 1) * 24) + h

                    If HO Then


                        ' The building total adds each zone's load times its factor. The zone's
                        ' own peak check below compares the unfactored load.
                        HeatingArray((index) - 1) += (HeatLoadArray(h) * zoneh.Factor)

                        ' The strictly greater test keeps the earliest day and hour when an equal
                        ' peak recurs.
                        If HeatLoadArray(h) > zoneh.PeakLoad Then

                            zoneh.PeakLoad = HeatLoadArray(h)
                            zoneh.RestTemp = RestempArray(h)
                            zoneh.AirTemp = AirTempArray(h)
                            zoneh.Hour = h
                            zoneh.Day = d

                        End If
                    End If


                    If CO Then

                        CoolingArray((index) - 1) += (CoolLoadArray(h) * zonec.Factor)

                        If CoolLoadArray(h) > zonec.PeakLoad Then

                            zonec.PeakLoad = CoolLoadArray(h)
                            zonec.RestTemp = RestempArray(h)
                            zonec.AirTemp = AirTempArray(h)
                            zonec.Hour = h
                            zonec.Day = d

                        End If
                    End If

                Next

            Next

            ' Each day adds 50 divided by the length of the whole simulated period, so a partial
            ' selection contributes less than 50.
            currentprogress += (1 / (1 + lastday - firstday) * 50)
            genThread.ReportProgress(currentprogress)
        Next

        If HO Then
            For Each item In TempHeatingPeakLoadsL.Values
                ' Heating records are added before cooling records, all to data source 1.
                AddDataSourceItem(1, item)
            Next
        End If

        If CO Then
            For Each item In TempCoolingPeakLoadsL.Values
                AddDataSourceItem(1, item)
            Next
        End If


        currentprogress += 4
        genThread.ReportProgress(currentprogress)

        ' Finds the hour with the highest factored total over the selected days, for each output
        ' that is on. Totals start at 0, so if no total rises above 0 the peak day and hour stay
        ' -1.
        For d As Integer = StartDay To EndDay
            For h As Integer = 1 To 24
                Dim index As Integer = (((d - 1) * 24) + h) - 1
                If HeatingArray(index) > SumMaxHeating And HO Then
                    SumMaxHeating = HeatingArray(index)
                    DayHeatingPeak = d
                    HourHeatingPeak = h
                End If
                If CoolingArray(index) > SumMaxCooling And CO Then
                    SumMaxCooling = CoolingArray(index)
                    DayCoolingPeak = d
                    HourCoolingPeak = h
                End If
            Next

            currentprogress += (1 / (1 + lastday - firstday) * 4)
            genThread.ReportProgress(currentprogress)

        Next

        ' Simulation documents are released once all their results have been read.
        For Each itm In TSDDocL
            If itm IsNot tsdDoc Then FileAccess.ClearCOMObject(itm)
        Next

        ' Total floor area of the exported zones, each scaled by its factor. It is the divisor for
        ' both per-area totals.
        Dim HeatArea As Double = 0
        For Each elem As String In BuildingL


            If Not FileAccess.TryOpenFileReadOnly(elem, False) Then

                For Each itm In TSDDocL
                    FileAccess.ClearCOMObject(itm)
                Next

                Throw New Exception(RM.GetString("Error11_CouldNotAccessFile") & " " & elem)
            End If

            Dim tbd As New TBD.TBDDocument
            tbd.openReadOnly(elem)

            Dim i As Integer = 0
            ' Building zones are indexed from 0, unlike the simulation zone data above.
            Do While tbd.Building.GetZone(i) IsNot Nothing

                Dim z As TBD.zone = tbd.Building.GetZone(i)

                If TempHeatingPeakLoadsL.ContainsKey(z.GUID) And HO Then

                    Dim o As objPeakLoad = TempHeatingPeakLoadsL(z.GUID)
                    ' For example, a zone with floor area 50 and factor 2 gets an area of 100, and
                    ' 100 is added to HeatArea.
                    o.Area = (z.floorArea * o.Factor)
                    HeatArea += (z.floorArea * o.Factor)
                End If
                If TempCoolingPeakLoadsL.ContainsKey(z.GUID) And CO Then

                    Dim o As objPeakLoad = TempCoolingPeakLoadsL(z.GUID)
                    o.Area = (z.floorArea * o.Factor)
                    ' With heating on, the area was already counted in the heating branch. The
                    ' cooling branch adds it only when heating is off, so each zone is counted
                    ' once.
                    If HO = False Then HeatArea += (z.floorArea * o.Factor)
                End If

                i += 1
            Loop


            ' Each building document is released before the next one is opened.
            FileAccess.ClearCOMObject(tbd)
            tbd = Nothing

            ' Each building file adds 15 divided by the number of building files.
            currentprogress += (1 / BuildingL.Count * 15)
            genThread.ReportProgress(currentprogress)

        Next

        ' Converters turn SI values into display values, and the Init codes are passed as they
        ' stand.
        Dim tuTempHeat As New TasConv.TasUnit
        Dim tuLoad As New TasConv.TasUnit
        Dim tuLoadArea As New TasConv.TasUnit
        tuTempHeat.Init(0, 21)
        tuLoad.Init(0, 54)
        tuLoadArea.Init(0, 81)

        If HO Then
            For Each z As objPeakLoad In TempHeatingPeakLoadsL.Values
                tuTempHeat.SetSIVal(z.AirTemp)
                z.AirTemp = tuTempHeat.GetDisplayVal
                tuTempHeat.SetSIVal(z.RestTemp)
                z.RestTemp = tuTempHeat.GetDisplayVal
                ' Zone peaks are divided by 1000 before conversion. The building totals are
                ' converted first and divided by 1000 only after the margin and per-area steps.
                tuLoad.SetSIVal(z.PeakLoad / 1000)
                z.PeakLoad = tuLoad.GetDisplayVal
                tuLoadArea.SetSIVal(z.Area)
                z.Area = tuLoadArea.GetDisplayVal
            Next
        End If
        If CO Then
            For Each z As objPeakLoad In TempCoolingPeakLoadsL.Values
                tuTempHeat.SetSIVal(z.AirTemp)
                z.AirTemp = tuTempHeat.GetDisplayVal
                tuTempHeat.SetSIVal(z.RestTemp)
                z.RestTemp = tuTempHeat.GetDisplayVal
                tuLoad.SetSIVal(z.PeakLoad / 1000)
                z.PeakLoad = tuLoad.GetDisplayVal
                tuLoadArea.SetSIVal(z.Area)
                z.Area = tuLoadArea.GetDisplayVal
            Next
        End If

        tuLoad.SetSIVal(SumMaxHeating)
        SumMaxHeating = tuLoad.GetDisplayVal
        tuLoad.SetSIVal(SumMaxCooling)
        SumMaxCooling = tuLoad.GetDisplayVal
        tuLoadArea.SetSIVal(HeatArea)
        HeatArea = tuLoadArea.GetDisplayVal

        Dim tuPerArea As New TasConv.TasUnit
        ' tuPerArea only supplies the unit label for the per-area parameters, and no value goes
        ' through it.
        tuPerArea.Init(0, 72)

        If HO Then
            ' The margin is a percentage. With a total of 120 and a margin of 10, the sized total
            ' becomes 132, and the per-area figure uses 132 before the division by 1000.
            SumMaxHeating = SumMaxHeating * (1 + (PeakLoadsGlobals.boilerMargin / 100))

            SumMaxPerAreaHeating = SumMaxHeating / HeatArea
            SumMaxHeating = SumMaxHeating / 1000
        End If
        If CO Then
            SumMaxCooling = SumMaxCooling * (1 + (PeakLoadsGlobals.chillerMargin / 100))
            ' The cooling per-area figure is also divided by HeatArea, the same floor area total
            ' used for heating.
            SumMaxPerAreaCooling = SumMaxCooling / HeatArea
            SumMaxCooling = SumMaxCooling / 1000
        End If

        currentprogress += 4
        genThread.ReportProgress(currentprogress)

        AddParameter("FilePath", FilePath)
        ' Backslashes become slashes so that the last segment is the file name; for example,
        ' C:\a\b.tsd gives b.tsd.
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)
        AddParameter("PeakHeatLoad", SumMaxHeating.ToString("F"))
        AddParameter("PeakHeatLoadPerArea", SumMaxPerAreaHeating.ToString("F"))
        AddParameter("PeakHeatDay", DayHeatingPeak.ToString)
        AddParameter("PeakHeatHour", HourHeatingPeak.ToString)
        AddParameter("BoilerMargin", PeakLoadsGlobals.boilerMargin.ToString("F"))
        AddParameter("PeakCoolLoad", SumMaxCooling.ToString("F"))
        AddParameter("PeakCoolLoadPerArea", SumMaxPerAreaCooling.ToString("F"))
        AddParameter("PeakCoolDay", DayCoolingPeak.ToString)
        AddParameter("PeakCoolHour", HourCoolingPeak.ToString)
        AddParameter("ChillerMargin", PeakLoadsGlobals.chillerMargin.ToString("F"))

        AddParameter("TempUnit", tuTempHeat.GetUnitString)
        AddParameter("LoadUnit", tuLoad.GetUnitString)
        AddParameter("LoadAreaUnit", tuPerArea.GetUnitString)

        AddParameter("ReportName", RM.GetString("PL_ReportName"))

        AddParameter("ReportHeating", RM.GetString("PL_ReportHeating"))
        AddParameter("ReportPeakLoad", RM.GetString("PL_ReportPeakLoad"))
        AddParameter("ReportPeakLoadArea", RM.GetString("PL_ReportPeakLoadArea"))
        AddParameter("ReportDay", RM.GetString("PL_ReportDay"))
        AddParameter("ReportHour", RM.GetString("PL_ReportHour"))
        AddParameter("ReportHeatingDesignMargin", RM.GetString("PL_ReportHeatingDesignMargin"))

        AddParameter("ReportZone", RM.GetString("PL_ReportZone"))
        AddParameter("ReportAirTemp", RM.GetString("PL_ReportAirTemp"))
        AddParameter("ReportResTemp", RM.GetString("PL_ReportResTemp"))
        AddParameter("ReportFactor", RM.GetString("PL_ReportFactor"))

        AddParameter("ReportCooling", RM.GetString("PL_ReportCooling"))
        AddParameter("ReportCoolingDesignMargin", RM.GetString("PL_ReportCoolingDesignMargin"))

        ' These flags let the template hide a section that was not requested.
        AddParameter("Show_Heating", HO)
        AddParameter("Show_Cooling", CO)

        AddParameter("Page_Break", PageBreak)

        For Each itm In TSDDocL
            If itm IsNot tsdDoc Then FileAccess.ClearCOMObject(itm)
        Next


        ' Each source file gets its own settings record: the shared day range, margins and output
        ' flags, plus that file's exported zones.
        For Each z As pnlTSDPeakLoads.TSDItem In PeakLoadsGlobals.model


            Dim x As New PeakLoadsXMLItem
            With x

                .startDay = StartDay
                .endDay = EndDay

                .HeatingDesignMargin = PeakLoadsGlobals.boilerMargin
                .CoolingDesignMargin = PeakLoadsGlobals.chillerMargin

                .OutputHeatingLoads = HO
                .OutputCoolingLoads = CO

                .PeakLoadsZoneItemList = Zones(z.filepath)
            End With

            ' The settings are written once per model entry, named from its file path.
            CreateXML(x, GetType(PeakLoadsXMLItem), "PeakLoadsXMLItem", z.filepath, "PL.xml", ".tsd")

        Next

        currentprogress += 3
        genThread.ReportProgress(currentprogress)

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Lists every zone of build with its floor area, volume and maximum heating and cooling loads,
    ''' converted for display. If build is Nothing, the data source stays empty but the parameters
    ''' are still set, and it returns True in both cases.
    ''' </summary>
    Private Function CreatePeakZoneLoadsReport(ByVal build As TBD.Building, ByVal path As String) As Boolean
        'Limpar o resto
        ClearDataSources()
        ClearParameters()

        TypeField = reportEnums.ReportType.PeakZoneLoads

        AddDataSource("CYDAFEN_ReportGenerator_objPeakZoneLoad")

        Dim tuArea As New TasConv.TasUnit
        Dim tuVol As New TasConv.TasUnit
        Dim tuTrans As New TasConv.TasUnit
        Dim tuFunit As New TasConv.TasUnit

        tuArea.Init(0, 81)
        tuVol.Init(0, 82)
        tuTrans.Init(0, 54)
        tuFunit.Init(0, 72)

        If build IsNot Nothing Then
            Dim i As Integer = 0
            ' Zones are read from index 0 until the first index that returns Nothing.
            Do While build.GetZone(i) IsNot Nothing
                Dim z = build.GetZone(i)

                Dim objZone As New objPeakZoneLoad
                objZone.Number = z.number
                objZone.Name = z.name

                tuArea.SetSIVal(z.floorArea)
                objZone.Area = tuArea.GetDisplayVal

                tuVol.SetSIVal(z.volume)
                objZone.Volume = tuVol.GetDisplayVal

                ' tuTrans converts both maximum loads, so they share one display unit.
                tuTrans.SetSIVal(z.maxHeatingLoad)
                objZone.Heating = tuTrans.GetDisplayVal

                tuTrans.SetSIVal(z.maxCoolingLoad)
                objZone.Cooling = tuTrans.GetDisplayVal

                AddDataSourceItem(1, objZone)

                i += 1
            Loop
        End If

        AddParameter("FilePath", FilePath)
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)

        AddParameter("ReportName", RM.GetString("PZL_ReportName"))

        AddParameter("ZoneName", RM.GetString("PZL_ZoneName"))
        ' FmtStr combines each localised label with the unit string its converter reports.
        AddParameter("FloorArea", FmtStr("PZL_FloorArea", tuArea.GetUnitString))
        AddParameter("Volume", FmtStr("PZL_Volume", tuVol.GetUnitString))
        AddParameter("Heating", FmtStr("PZL_Heating", tuTrans.GetUnitString))
        AddParameter("Cooling", FmtStr("PZL_Cooling", tuTrans.GetUnitString))
        ' tuFunit is used only for its unit label in the two per-area headings.
        AddParameter("HeatingUnitArea", FmtStr("PZL_HeatingUnitArea", tuFunit.GetUnitString))
        AddParameter("CoolingUnitArea", FmtStr("PZL_CoolingUnitArea", tuFunit.GetUnitString))

        Return True
    End Function


#End Region

#End Region

End Module
