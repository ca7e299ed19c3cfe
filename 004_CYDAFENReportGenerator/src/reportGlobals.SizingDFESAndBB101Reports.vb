' Builds the data sources and parameters for three local RDLC reports (plant sizing, DFES and
' BB101) on the background worker `genThread`, reporting percentage progress as it goes. Each
' report method first clears the viewer's data sources and parameters, then picks the embedded
' report. It adds data sources in order, fills them by that position, and finally adds parameters.
' The DFES and BB101 methods share one flow: reuse the shared `tsdDoc` or open the first file in
' `FilesList` read-only, and stop unless results cover days 121 to 273. They then open the
' building file named by the results, calculate per-zone figures and save the chosen zones as XML
' beside `FilePath`.
Imports CYDAFEN.ReportGenerator.Data
Imports Microsoft.Reporting.WinForms
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports CYDAFEN.Controls
Imports System.Xml.Serialization
Imports CYDAFEN.ReportGenerator.reportEnums
Imports System.Resources


Partial Public Module reportGlobals

    ''' <summary>
    ''' Holds the options panel for the report being built. `CreateDFESReport` converts it to
    ''' `pnlDFES` and `CreateBB101Report` to `pnlBB101`, so it must hold the matching panel type
    ''' before either runs, or the conversion fails.
    ''' </summary>
    Public optionsPanel As Object

#Region "MultiThread Worker"

    ''' <summary>
    ''' Adds one sizing row per plant room and one per system of that room to a single data source,
    ''' spreading 90 percent of progress evenly over all of them.
    ''' </summary>
    Private Function CreateSizingReport(ec As TPD.EnergyCentre, path As String)
        ' Progress starts at 5 percent, so the plant-room loop ends at 95.
        Dim progress As Double = 0.05 * 100

        ClearDataSources()
        ClearParameters()

        TypeField = ReportType.TPDSizing

        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptTPDSizing.rdlc"
        AddDataSource("CYDAFEN_ReportGenerator_objTPDSizing")

        'Add Plant Room Results
        Dim PRMultiplier As Integer = 0
        'Add up the total number of child objects so progress bar can update appropriately
        For pr As Integer = 1 To ec.GetPlantRoomCount
            Dim tpdPR As TPD.PlantRoom = ec.GetPlantRoom(pr)
            ' The extra 1 counts the plant room's own row. For example, rooms with 3 and 1 systems
            ' give 4 + 2 = 6 steps, each worth 90 / 6 = 15 percent. With no plant rooms, neither
            ' loop runs, so nothing is divided by zero.
            PRMultiplier += tpdPR.GetSystemCount + 1
        Next
        For pr As Integer = 1 To ec.GetPlantRoomCount
            Dim tpdPR As TPD.PlantRoom = ec.GetPlantRoom(pr)
            AddPlantSizingDetails(tpdPR, Nothing)
            progress += 1 / PRMultiplier * 90
            ' `ReportProgress` takes an integer percentage, so the Double is rounded on
            ' conversion.
            genThread.ReportProgress(progress)

            For s = 1 To tpdPR.GetSystemCount
                AddSystemSizingDetails(tpdPR.GetSystem(s), Nothing)
                progress += 1 / PRMultiplier * 90
                genThread.ReportProgress(progress)
            Next
        Next
        AddParameter("FilePath", FilePath)
        ' Backslashes become slashes before splitting, so the last segment is the bare file name
        ' whatever separator the path uses, for example "C:\jobs\a.tsd" gives "a.tsd".
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)

        Return True
    End Function

    ''' <summary>
    ''' Gathers exported zones from the panel and reads each zone's daily temperatures and occupancy
    ''' over days 121 to 273. It hands them with the weather data to `TM52Mod` for the overheating
    ''' results, then fills two data sources, adds the labels and writes the panel choices to XML.
    ''' It returns False when a file can't be opened or the results don't span the window.
    ''' </summary>
    Private Function CreateDFESReport(path As String) As Boolean

        ClearDataSources()
        ClearParameters()

        Dim pnl As pnlDFES = optionsPanel
        Dim progress As Double = 5
        ' Both ends of this day window are checked against the simulation's result range before
        ' any results are read.
        Dim firstDay As Integer = 121
        Dim lastDay As Integer = 273
        Dim WeatherData As Boolean = pnl.chkWeather.Checked
        Dim TM52Type As TM52Mod.OverheatingAnalysisType
        Dim Cat As Integer = pnl.selectedCategory
        Dim BuildingCategory As String = Nothing
        Dim DayByDayBreakdown As Boolean = pnl.cbxDaybydayResults.Checked
        Dim CustomWindSpeeds As Boolean = pnl.chkCeilingFans.Checked

        If DayByDayBreakdown = True Then
            TypeField = ReportType.DFESDayByDay
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptDFESPerZone.rdlc"
        Else
            TypeField = ReportType.DFES
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptDFES.rdlc"
        End If



        If pnl.chkPSBP.Checked = True Then
            TM52Type = TM52Mod.OverheatingAnalysisType.PSPB
        Else
            TM52Type = TM52Mod.OverheatingAnalysisType.TM52
        End If

        ' Only the first results item in the panel model is used.
        Dim tsdItem As pnlDFES.TSDItem = pnl.model.First

        Dim st As TSD.TSDDocument = tsdDoc

        ' An already open shared `tsdDoc` is reused. Otherwise the first listed file is checked
        ' for read access and a new document is created through `Retry.RetryAction` before opening
        ' it. Only this locally opened document is released at the end.
        If st Is Nothing Then
            If Not FileAccess.TryOpenFileReadOnly(FilesList.First, False) Then
                Return False
            End If

            st = Nothing
            Retry.RetryAction(Sub() st = New TSD.TSDDocument, 5, 100)
            st.openReadOnly(FilesList.First)
        End If

        Dim dfesdata As New Dictionary(Of String, ObjDFES)
        Dim zdl As New Dictionary(Of String, TSD.ZoneData)
        Dim OutputObjSets As New Collection
        Dim list As New List(Of pnlDFES.ZoneItem)
        Dim dfesLoads As New Dictionary(Of String, DFESLoadsStorage)
        Dim zoneNameList As New List(Of String)
        Dim ns As New NaturalComparer


        ' Each exported zone gets an output object and a loads store keyed by its GUID, so a
        ' repeated GUID would make `Dictionary.Add` throw. The wind speed passed to the store is
        ' the zone's own only when ceiling fans are ticked, and 0.1 otherwise. Progress advances
        ' for every zone, exported or not, adding 5 percent in total.
        For Each Zone In tsdItem.zones.Values
            If Zone.export = True Then
                Dim obj As New ObjDFES
                obj.ZoneName = Zone.name
                obj.WindSpeed = Zone.WindSpeed
                dfesdata.Add(Zone.guid, obj)
                Dim values As New DFESLoadsStorage(Zone.name, Zone.guid, If(pnl.chkCeilingFans.Checked, Zone.WindSpeed, 0.1))
                dfesLoads.Add(Zone.guid, values)
                list.Add(Zone)
                zoneNameList.Add(Zone.name)
            End If
            progress += 1 / tsdItem.zones.Count * 5
            genThread.ReportProgress(progress)
        Next

        ' Names are put in natural order, so "Zone 2" sorts before "Zone 10", before being handed
        ' to `calculateTM52Results`.
        zoneNameList.Sort(ns)

        Dim zoneIndex As Integer = 1
        ' Walks the building's zone data from index 1 until it returns Nothing, keeping the first
        ' entry per GUID. Every exported zone's GUID must appear here, because the day loop looks
        ' it up without checking.
        While st.SimulationData.GetBuildingData.GetZoneData(zoneIndex) IsNot Nothing
            Dim dat As TSD.ZoneData = st.SimulationData.GetBuildingData.GetZoneData(zoneIndex)
            If zdl.ContainsKey(dat.zoneGUID) = False Then zdl.Add(dat.zoneGUID, dat)
            zoneIndex += 1
        End While
        progress += 5
        genThread.ReportProgress(progress)

        Dim firstdayofres As Integer = 0
        Dim lastdayofres As Integer

        firstdayofres = st.SimulationData.firstDay
        lastdayofres = st.SimulationData.lastDay
        ' Aborts when results start after day 121 or end before day 273. For example, results for
        ' days 150 to 365 fail, while days 1 to 365 pass.
        If firstdayofres > firstDay Or lastdayofres < lastDay Then
            MsgBox(RM.GetString("Error9_MissingResultsDataBB101"))
            FileAccess.ClearCOMObject(tsdDoc)
            tsdDoc = Nothing
            Return False
        End If

        Dim TBDPath As String = st.SimulationData.buildingPath

        ' The building file path comes from the results document, and it must open read-only
        ' before the weather can be read.
        If Not FileAccess.TryOpenFileReadOnly(TBDPath, False) Then
            FileAccess.ClearCOMObject(st)
            st = Nothing
            Return False
        End If

        Dim tbdDoc As New TBD.TBDDocument
        tbdDoc.openReadOnly(TBDPath)
        ' The 365-slot array, category, adaptive temperatures and weather year are passed to
        ' `calculateTM52WeatherData` and read afterwards.
        Dim mArr(364) As Single
        Dim weatherYear As String = Nothing
        Dim adaptiveTemps As New Collection

        TM52Mod.calculateTM52WeatherData(tbdDoc, Cat, BuildingCategory, mArr, adaptiveTemps, weatherYear, TM52Type)

        ' Data sources are filled by position in the order they were added after clearing, so the
        ' adaptive temperatures are source 1 and the zone results are source 2.
        AddDataSource("CYDAFEN_ReportGenerator_objDFESAdaptiveTemp")

        For Each adaptiveTemp In adaptiveTemps
            AddDataSourceItem(1, adaptiveTemp)
        Next

        progress += 24
        genThread.ReportProgress(progress)

        ' For each of the 153 days and each exported zone, the daily dry-bulb and MRT arrays and
        ' the occupant sensible gain are passed to that zone's store. Each day adds 30 / 153,
        ' about 0.2 percent.
        For dayCounter = firstDay To lastDay
            For Each loadItem In dfesLoads
                Dim zoneData As TSD.ZoneData = zdl(loadItem.Key)
                Dim values As DFESLoadsStorage = loadItem.Value
                values.addToTemperatureArray(zoneData.GetDailyZoneResult(dayCounter, TSD.tsdZoneArray.dryBulbTemp), dayCounter, TSD.tsdZoneArray.dryBulbTemp)
                values.addToTemperatureArray(zoneData.GetDailyZoneResult(dayCounter, TSD.tsdZoneArray.MRTTemp), dayCounter, TSD.tsdZoneArray.MRTTemp)
                values.calculateOccHours(zoneData.GetDailyZoneResult(dayCounter, TSD.tsdZoneArray.occupantSensibleAdded), dayCounter)
            Next
            progress += 1 / (1 + lastDay - firstDay) * 30
            genThread.ReportProgress(progress)
        Next

        ' Receives `progress` and `genThread` so the results calculation can continue the progress
        ' count itself.
        TM52Mod.calculateTM52Results(dfesdata, dfesLoads, mArr, progress, zoneNameList, TM52Type, DayByDayBreakdown, OutputObjSets, genThread)

        AddDataSource("CYDAFEN_ReportGenerator_ObjDFES")

        ' The summary layout takes one object per exported zone from `dfesdata`. The day-by-day
        ' layout takes the objects collected in `OutputObjSets`. An empty set skips its loop, so
        ' no division by zero occurs.
        If Not DayByDayBreakdown Then
            For Each obj In dfesdata.Values
                AddDataSourceItem(2, obj)
                progress += 1 / dfesdata.Count * 4
                genThread.ReportProgress(progress)
            Next
        Else
            For Each obj As ObjDFES In OutputObjSets
                AddDataSourceItem(2, obj)
                progress += 1 / OutputObjSets.Count * 4
                genThread.ReportProgress(progress)
            Next
        End If

        ' The unit string obtained here labels the wind speed column and is also passed as its own
        ' parameter.
        Dim unitConverter As New TasConv.TasUnitClass
        unitConverter.Init(1, 32)
        Dim windSpeedUnit As String = unitConverter.GetUnitString

        AddParameter("FilePath", FilePath)
        AddParameter("TSDNameLabel", RM.GetString("SimulationResultsFile"))
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)
        AddParameter("TBDNameLabel", RM.GetString("BuildingDesignerFile"))
        AddParameter("FileNameTBD", TBDPath.Replace("\", "/").Split("/").Last)
        AddParameter("ZoneName", RM.GetString("DFES_ZoneName"))
        AddParameter("ProjectDetailsTitle", RM.GetString("ProjectDetails"))
        AddParameter("DateLabel", RM.GetString("DateLabel"))
        AddParameter("Day", RM.GetString("Day"))
        AddParameter("theta_ed", RM.GetString("DFES_theta_ed"))
        AddParameter("theta_rm", RM.GetString("DFES_theta_rm"))
        AddParameter("theta_comf", RM.GetString("DFES_theta_comf"))
        AddParameter("theta_max", RM.GetString("DFES_theta_max"))
        AddParameter("theta_upp", RM.GetString("DFES_theta_upp"))
        AddParameter("TemperatureAxis", RM.GetString("Temperature_C"))
        AddParameter("ChartTitle", RM.GetString("DFES_WeatherChartTitlePrefix") & " " & weatherYear)
        AddParameter("Weather_Table", RM.GetString("DFES_WeatherTable"))
        AddParameter("Show_Weather_Table", WeatherData)
        AddParameter("Building_Cat", BuildingCategory)
        AddParameter("Building_Cat_Label", RM.GetString("DFES_lblBuildingCat"))
        AddParameter("Report_Criteria_Label", RM.GetString("DFES_Report_Criteria"))
        AddParameter("OccupiedHours", RM.GetString("DFES_OccupiedHours"))
        AddParameter("MaxExceedableHours", RM.GetString("DFES_MaxExceedableHours"))
        AddParameter("WindSpeed", String.Format(RM.GetString("DFES_WindSpeed"), windSpeedUnit))
        AddParameter("ShowWindSpeed", CustomWindSpeeds)
        AddParameter("HoursExceedance", RM.GetString("DFES_HoursExceedance"))
        AddParameter("WeightedExceedance", RM.GetString("DFES_WeightedExceedance"))
        AddParameter("UpperThresholdExceeded", RM.GetString("DFES_UpperThresholdExceeded"))
        AddParameter("Result", RM.GetString("DFES_Result"))
        AddParameter("WindSpeedUnit", windSpeedUnit)

        If TM52Type = 0 Then
            AddParameter("ReportName", RM.GetString("DFES_ReportName"))
        Else
            AddParameter("ReportName", RM.GetString("DFES_ReportNamePSBP"))
        End If

        If TM52Type = TM52Mod.OverheatingAnalysisType.PSPB Then
            AddParameter("Report_Criteria", RM.GetString("DFES_PSBP"))
        Else
            AddParameter("Report_Criteria", RM.GetString("DFES_TM52"))
        End If

        If DayByDayBreakdown Then
            AddParameter("ResultsTitle", RM.GetString("DFES_DayByDayReportLabel"))
            AddParameter("Total", RM.GetString("DFES_Total"))
            AddParameter("PeakOp", RM.GetString("DFES_PeakOp"))
        Else
            AddParameter("ResultsTitle", RM.GetString("Results"))
        End If

        ' Records the exported zones and every option that shaped this report, and passes them to
        ' `CreateXML` along with the report's `FilePath`.
        Dim xmlItem As New DFESXMLItem
        With xmlItem
            .DFESZoneItemList = list
            .DayByDayBreakdown = DayByDayBreakdown
            .CustomWindSpeeds = CustomWindSpeeds
            If TM52Type = TM52Mod.OverheatingAnalysisType.PSPB Then
                .PSPB = True
            Else
                .PSPB = False
            End If
            .WeatherDataOutput = WeatherData
            .BC = Cat
            .BuildingCategory = BuildingCategory
        End With

        CreateXML(xmlItem, GetType(DFESXMLItem), "DFESXMLItem", FilePath, "DFES.xml", ".tsd")

        progress += 2
        genThread.ReportProgress(progress)

        FileAccess.ClearCOMObject(tbdDoc)
        tbdDoc = Nothing
        ' The shared `tsdDoc` stays open for later use; only a document opened by this method is
        ' released.
        If st IsNot tsdDoc Then FileAccess.ClearCOMObject(st)
        st = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Adds one `totalNo`-th share of a section's percentage to the caller's `progress` and reports
    ''' it. For example, totalNo 4 and section 20 add 5 per call, so 20 after four calls. `totalNo`
    ''' must be above zero, or the share becomes infinite.
    ''' </summary>
    Public Sub reportProgressFromMods(ByRef progress As Double, totalNo As Integer, totalSectionProgress As Integer, ByRef bWorker As ComponentModel.BackgroundWorker)
        progress += ((1 / totalNo) * totalSectionProgress)
        bWorker.ReportProgress(progress)
    End Sub

    ''' <summary>
    ''' Scores each exported zone over weekday hours in days 121 to 273. It computes the mean
    ''' inside-minus-outside dry-bulb difference, the peak temperature with its day and hour, and
    ''' the hours above 28 °C. A zone passes when at least two of the three limits are met. The
    ''' method then fills one data source and saves the zone list as XML.
    ''' </summary>
    Private Function CreateBB101Report(path As String) As Boolean

        Dim progress As Double = 5

        ClearDataSources()
        ClearParameters()

        TypeField = ReportType.BB101

        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptBB101.rdlc"

        Dim pnl As pnlBB101 = optionsPanel

        Dim firstDay As Integer = 121
        Dim lastDay As Integer = 273
        Dim counter As Integer = 0

        Dim tsdItem As pnlBB101.TSDItem = pnl.model.First

        Dim st As TSD.TSDDocument = tsdDoc

        If st Is Nothing Then
            If Not FileAccess.TryOpenFileReadOnly(FilesList.First, False) Then
                Return False
            End If

            st = Nothing
            Retry.RetryAction(Sub() st = New TSD.TSDDocument, 5, 100)
            st.openReadOnly(FilesList.First)

        End If

        Dim zoneList As New List(Of String)

        Dim frequencyZG As New Dictionary(Of String, objFrequency)

        Dim zdl As New Dictionary(Of String, TSD.ZoneData)

        Dim list As New List(Of pnlBB101.ZoneItem)

            For Each Zone In tsdItem.zones.Values
                If Zone.export = True Then

                    Dim objFreq As New objFrequency
                    objFreq.ZoneName = Zone.name

                    frequencyZG.Add(Zone.guid, objFreq)
                    zoneList.Add(Zone.guid)
                    ' Sets the column headings for Var1 to Var6. The fifth is a fixed ">28°C"
                    ' label rather than a resource string.
                    objFreq.SetVarName(1, RM.GetString("BB101_AvgDiff"))
                    objFreq.SetVarName(2, RM.GetString("BB101_Peak"))
                    objFreq.SetVarName(3, RM.GetString("BB101_Day"))
                    objFreq.SetVarName(4, RM.GetString("BB101_Hour"))
                    objFreq.SetVarName(5, ">28°C")
                    objFreq.SetVarName(6, RM.GetString("BB101_Result"))

                    list.Add(Zone)

                End If
                progress += (1 / tsdItem.zones.Count * 5)
                genThread.ReportProgress(progress)
            Next

            Dim zoneIndex As Integer = 1
            ' Zones are gathered from the building, so that a zone in no zone group (the panel offers
            ' them under "<No Zone Group>") is found too, keeping the first entry per GUID.
            While st.SimulationData.GetBuildingData.GetZoneData(zoneIndex) IsNot Nothing
                Dim zdata As TSD.ZoneData = st.SimulationData.GetBuildingData.GetZoneData(zoneIndex)
                If zdl.ContainsKey(zdata.zoneGUID) = False Then zdl.Add(zdata.zoneGUID, zdata)
                zoneIndex += 1
            End While

            Dim firstdayofres As Integer = 0
            Dim lastdayofres As Integer

        firstdayofres = st.SimulationData.firstDay
        lastdayofres = st.SimulationData.lastDay
        ' Uses the same result-range check as the DFES report.
        If firstdayofres > firstDay Or lastdayofres < lastDay Then
            MsgBox(RM.GetString("Error9_MissingResultsDataBB101"))
            FileAccess.ClearCOMObject(tsdDoc)
            tsdDoc = Nothing
            Return False
        End If

            'counter used for count of working hours
            ' weather data loading (from TBD)
            Dim TBDPath As String = st.SimulationData.buildingPath

            If Not FileAccess.TryOpenFileReadOnly(TBDPath, False) Then
                FileAccess.ClearCOMObject(st)
                st = Nothing
                Return False
            End If

            Dim tbd As New TBD.TBDDocument
            tbd.openReadOnly(TBDPath)

            Dim yr As TBD.Calendar = tbd.Building.GetCalendar
            ' identify which are within working hours and set array of bool 
            Dim legitHoursArray(8759) As Boolean

            For x = 0 To 8759
                legitHoursArray(x) = False
            Next

            ' For weekdays only, marks mask indexes (j - 1) * 24 + 9 to + 15 and counts 7 hours
            ' per day. For example, a weekday 121 marks indexes 2889 to 2895. The day type name is
            ' compared in lower case, so "Weekday" also matches.
            For j = firstDay To lastDay
                If yr.days(j).dayType.name.ToLower = "weekday" Then
                    For x = 9 To 15
                        legitHoursArray((j - 1) * 24 + x) = True
                        counter += 1
                    Next
                End If
            Next

            Dim weatherYear As String = tbd.Building.GetWeatherYear.name
            Dim mArr(8759) As Single
            Dim wsArr(8759) As Single
            Dim wy As TBD.WeatherYear = tbd.Building.GetWeatherYear
            Dim wd As Single
            Dim hum As Single
            ' Copies the weather year's 1-based days and hours into 0-based hourly slots at j * 24
            ' + i, adding 15 percent of progress in total. The building document is released as
            ' soon as the copy is done.
            For j = 0 To 364
                Dim wd1 As TBD.WeatherDay = wy.weatherDays(j + 1)
                For i = 0 To 23
                    wd = wd1.dryBulb(i + 1)
                    mArr(j * 24 + i) = wd
                    hum = wd1.humidity(i + 1)
                    wsArr(j * 24 + i) = hum
                Next
                progress += (1 / 365 * 15)
                genThread.ReportProgress(progress)
            Next
            FileAccess.ClearCOMObject(tbd)
            tbd = Nothing

            Dim rtype As TSD.tsdZoneArray = TSD.tsdZoneArray.dryBulbTemp
            Dim dryBulbArray As Array = mArr
            Dim maxValue, avgFromAvg, avgFromGraphs As Single
            Dim dateOfMaxValue, timeOfMaxValue As Integer

            For Each guid As String In zoneList

                Dim frequency As objFrequency = frequencyZG(guid)
                Dim zone As TSD.ZoneData = zdl(guid)

                ' The running sum and peak are reset for each zone. The -9999 start makes the
                ' first masked hour the initial peak.
                avgFromAvg = 0
                maxValue = -9999

                ' Zone results are read at positions 1 to 24. Hour h of a day maps to mask index
                ' (day - 1) * 24 + h - 1, so hours 10 to 16 line up with the marked indexes 9 to
                ' 15.
                For dayCounter = firstDay To lastDay
                    Dim resultstemp1 As Array = zone.GetDailyZoneResult(dayCounter, rtype)
                    For hourCounter = 1 To 24
                        Dim hourFromYearStart = (dayCounter - 1) * 24 + hourCounter
                        If legitHoursArray(hourFromYearStart - 1) = True Then
                            Dim val As Single = (resultstemp1(hourCounter) - dryBulbArray(hourFromYearStart - 1))
                            avgFromAvg += val
                            If resultstemp1.GetValue(hourCounter) > maxValue Then
                                maxValue = resultstemp1.GetValue(hourCounter)
                                dateOfMaxValue = dayCounter
                                timeOfMaxValue = hourCounter
                            End If
                        End If
                    Next
                Next

                ' The mean is taken over every marked hour in the window. If no weekday falls in
                ' the window, `counter` is zero and the Single division gives NaN rather than
                ' throwing.
                avgFromGraphs = avgFromAvg / counter

                frequency.Var1 = Format(avgFromGraphs, "F")
                frequency.Var2 = Format(maxValue, "F")
                frequency.Var3 = dateOfMaxValue
                frequency.Var4 = timeOfMaxValue

                For dayCounter = firstDay To lastDay
                    Dim resultstemp1 As Array = zone.GetDailyZoneResult(dayCounter, rtype)
                    For hourCounter = 1 To 24
                        Dim hourFromYearStart = (dayCounter - 1) * 24 + hourCounter
                        If legitHoursArray(hourFromYearStart - 1) = True Then
                            ' Each hourly temperature is rounded to two decimals through the "F"
                            ' format before the test. So 28.004 reads as 28.00 and does not count
                            ' as above 28.
                            Dim resultSING As Single = Single.Parse(Format(CSng(resultstemp1.GetValue(hourCounter)), "F"))
                            If resultSING > 28 Then
                            ' Hour 16 is the last marked hour of the day and counts as half an
                            ' hour. Every other qualifying hour is counted through
                            ' `IncrementVar(5)`.
                            If hourCounter = 16 Then
                                frequency.Var5 += 0.5
                            Else
                                frequency.IncrementVar(5)
                            End If

                            End If
                        End If
                    Next
                Next
                ' Counts how many limits are met: mean difference at most 5, peak below 32 and at
                ' most 120 hours above 28. For example, a mean of 4.2, a peak of 33.1 and 90 hours
                ' give r = 2, a pass.
                Dim r As Integer = 0
                If frequency.Var1 <= 5 Then r += 1
                If frequency.Var2 < 32 Then r += 1
                If frequency.Var5 <= 120 Then r += 1
                If r >= 2 Then
                    frequency.Var6 = RM.GetString("BB101_Pass")
                    frequency.Var7 = RM.GetString("strTrue")
                Else
                    frequency.Var6 = RM.GetString("BB101_Fail")
                    frequency.Var7 = RM.GetString("strFalse")
                End If
                ' The per-zone calculation shares 60 percent of progress equally across the
                ' exported zones.
                progress += (1 / zoneList.Count * 60)
                genThread.ReportProgress(progress)
            Next

            ' The only data source here, so it is filled as source 1, one row per exported zone.
            AddDataSource("CYDAFEN_ReportGenerator_objFrequency")

            For Each objFreq In frequencyZG.Values
                AddDataSourceItem(1, objFreq)
                progress += (1 / frequencyZG.Values.Count * 5)
                genThread.ReportProgress(progress)
            Next

        AddParameter("FilePath", FilePath)
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)
        AddParameter("ReportName", RM.GetString("BB101_ReportName"))
        AddParameter("ZoneName", RM.GetString("BB101_ZoneName"))

        ' Saves the exported zone items so they can be written out by `CreateXML` beside
        ' `FilePath`.
        Dim xmlItem As New BB101ZoneItemXmlList
        xmlItem.xmldatalist = list

        CreateXML(xmlItem, GetType(BB101ZoneItemXmlList), "BB101ZoneItemXmlList", FilePath, "BB101.xml", ".tsd")

            progress += 5
            genThread.ReportProgress(progress)

            Return True

    End Function

#End Region

End Module
