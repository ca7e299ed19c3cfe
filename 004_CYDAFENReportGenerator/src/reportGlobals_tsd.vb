' Builds the frequency report from an hourly simulation results document. It reads the options
' panel, sizes the report columns, opens the results document (or reuses the shared tsdDoc) and
' the building file that document names, and works out which hours of the chosen day range are
' switched on by the day-type schedules. Each exported zone, and optionally the outside air, gets
' an objFrequency row; the row's numbered variables are named first and then incremented as banded
' hour counts, cumulative hour counts or cumulative day counts, with optional per-month copies.
' The rows, the day-type and schedule tables and the report parameters are then fed to the local
' report in that order, the settings are written out through CreateXML, and progress goes out
' through genThread.ReportProgress at every stage.
Imports CYDAFEN.ReportGenerator.reportEnums
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Xml
Imports TSD
Imports TBD
Imports TasConv

Partial Public Module reportGlobals
#Region "TSD"

    ''' <summary>
    ''' Returns False when the column count exceeds 50 or a file cannot be opened. Throws when the
    ''' chosen days fall outside the simulated period. Returns True once the report data, the
    ''' parameters and the XML have all been produced. All options come from optionsPanel, which
    ''' must be a pnlTSDFrequency, and the method also uses the shared FilesList, tsdDoc,
    ''' ReportViewer, FilePath and genThread.
    ''' </summary>
    Private Function CreateFrequencyReport(path As String) As Boolean

        ' Holds either the shared tsdDoc or a document opened here. The date-range check and the
        ' final release only release it when it was opened here.
        Dim oRead As TSD.TSDDocument 'Data document
        ' Progress starts at 5 and each stage adds its share. With at least one zone in the model
        ' and at least one row, the stages add up to 95: +5 for the zone scan, +5 for naming, +5
        ' for months, +5 once units are set, +50 for counting, then four more steps of +5.
        Dim percent As Double = 5 'progress percentage

        ' Starts with no data sources and no parameters, because the rest of the method only adds
        ' to both.
        ClearDataSources()
        ClearParameters()

        ' Uses the portrait template and type by default; both are replaced below once the column
        ' count is known.
        TypeField = ReportType.Frequency
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptFrequency.rdlc"

        'copy options to local variables
        Dim panel As pnlTSDFrequency = CType(optionsPanel, pnlTSDFrequency)
        ' Every option is read through this With block, so a bare dotted member below refers to
        ' the panel until the nested With on FreqItem near the end.
        With panel

            ' Days are 1-based days of the year. They index the building calendar directly, and
            ' the hourly series through (day - 1) * 24 + hour.
            Dim startDay As Integer = .startDay
            Dim endDay As Integer = .endDay

            ' Filled by the schedule scan: days counts days with at least one enabled hour, and
            ' hours counts enabled hours in total. Both are the same for every row and go to the
            ' report as parameters.
            Dim days As Integer = 0
            Dim hours As Integer = 0

            Dim vars As Integer = 0         'number of ranges + 1 for AvgDiff and 3 for Peak
            ' These three check boxes decide which leading variable slots are reserved and whether
            ' per-month rows are built.
            Dim blAverage As Boolean = .chkDiff.Checked
            Dim blPeak As Boolean = .chkPeak.Checked
            Dim blMonthly As Boolean = .chkMonthly.Checked

            'iParam:
            'Case 0: Air Temperature
            'Case 1: Mean Radiant Temperature
            'Case 2: Resultant Temperature
            'Case 3: Relative Humidity
            'Case 4: Zone Air temp exceeding outside air temp
            'Case 5: Zone Resultant temp exceeding outside air temp.
            'Case 6: Pollutant Levels
            Select Case .iParam
                ' Works out the band count from the range. With start 18, end 28 and band 2 the
                ' floor term is 5. The banded table (iFreq 0) needs those 5 inner bands plus an
                ' open band below and one above, so 7 columns. The cumulative tables (iFreq 1 and
                ' 2) need one column per threshold 18, 20 … 28, so 6.
                Case 0, 1, 2, 4, 5
                    Select Case .iFreq
                        Case 0
                            vars = CInt(2 + Math.Floor((.endTemp - .startTemp) / .bandTemp))
                        Case 1, 2
                            vars = CInt(1 + Math.Floor((.endTemp - .startTemp) / .bandTemp))
                    End Select
                ' Humidity uses its own start, end and band fields but the same column arithmetic.
                Case 3
                    Select Case .iFreq
                        Case 0
                            vars = CInt(2 + Math.Floor((.endHum - .startHum) / .bandHum))
                        Case 1, 2
                            vars = CInt(1 + Math.Floor((.endHum - .startHum) / .bandHum))
                    End Select
                ' Pollutant levels likewise use their own range fields with the same arithmetic.
                Case 6
                    Select Case .iFreq
                        Case 0
                            vars = CInt(2 + Math.Floor((.endPoll - .startPoll) / .bandPoll))
                        Case 1, 2
                            vars = CInt(1 + Math.Floor((.endPoll - .startPoll) / .bandPoll))
                    End Select
            End Select
            ' Average difference takes one column and peak takes three (value, day, hour),
            ' matching the names reserved in the naming loop. For example, 7 bands with both boxes
            ' ticked gives 11 columns.
            If blAverage Then vars += 1
            If blPeak Then vars += 3

            ' More than 50 columns are refused with a message, before any file is opened, so
            ' nothing needs releasing on this path.
            If vars > 50 Then
                MsgBox(RM.GetString("Error6_MaxNumberParametersExceeded"))
                Return False
            End If

            ' Wide tables switch template: over 20 columns use rptFrequencyExcel, 12 to 20 use the
            ' landscape template, and 11 or fewer keep the portrait one set above. For example, 11
            ' columns stays portrait and 12 becomes landscape.
            If vars > 20 Then
                ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptFrequencyExcel.rdlc"
                TypeField = ReportType.FrequencyExcel
            ElseIf vars > 11 Then
                TypeField = ReportType.FrequencyLscp
                ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptFrequencyLscp.rdlc"
            End If

            ' Only the first model item is used. First() throws if the panel holds none.
            Dim model As pnlTSDFrequency.TSDItem = .model.First()

            'open TSD document
            If tsdDoc Is Nothing Then
                ' With no shared document open, the first file in FilesList is opened read-only
                ' here, and this method then owns its release. A failed TryOpenFileReadOnly stops
                ' the report before any document object exists.
                If Not CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(FilesList.First, False) Then Return False
                ' oRead is cleared first because the lambda passed to Retry.RetryAction is what
                ' assigns it.
                oRead = Nothing
                CYDAFEN.Controls.Retry.RetryAction(Sub() oRead = New TSD.TSDDocument, 5, 100)
                oRead.openReadOnly(FilesList.First)
            Else
                ' A shared document is borrowed here. The release calls below test tsdDoc so that
                ' this document stays open for its owner.
                oRead = tsdDoc
            End If

            ' get start and end date from tsd
            Dim datFirst As Integer = -1    'Jan 1 00:00
            ' firstDay and lastDay bound the simulated period, in the same 1-based day numbering
            ' as startDay and endDay.
            datFirst = oRead.SimulationData.firstDay
            Dim datLast As Integer = -1   'Dec 31 23:00
            datLast = oRead.SimulationData.lastDay

            'check start and end date in range
            If (startDay < datFirst OrElse endDay > datLast) AndAlso tsdDoc Is Nothing Then CYDAFEN.Controls.FileAccess.ClearCOMObject(oRead)
            ' Out-of-range days throw instead of returning False, so the caller receives the
            ' localised message as an exception.
            If startDay < datFirst Then Throw New Exception(reportGlobals.RM.GetString("Error7_StartDayOutOfRange"))
            If endDay > datLast Then Throw New Exception(reportGlobals.RM.GetString("Error8_EndDayOutOfRange"))

            'generate data frames
            Dim zones As New List(Of String)
            ' Four collections work together. zones keeps the row keys in insertion order for the
            ' counting pass, and vZones maps the same keys to their rows. vZoneTSDIndex maps zone
            ' GUIDs to document zone data. vZoneItems keeps the exported panel items for the XML.
            Dim vZones As New Dictionary(Of String, objFrequency)
            Dim vZoneTSDIndex As New Dictionary(Of String, TSD.ZoneData)
            Dim vZoneItems As New List(Of pnlTSDFrequency.ZoneItem)
            ' The outside-air row is keyed "ext" and added before any zone, so it is counted
            ' first. It has no panel item, so vZoneItems leaves it out.
            If .chkExternal.Checked Then
                Dim zoneObj As New objFrequency
                zoneObj.ZoneName = "External"
                vZones.Add("ext", zoneObj)
                zones.Add("ext")
            End If
            ' Only items flagged export get a row, keyed by zone GUID. Dictionary.Add throws on a
            ' duplicate key, so exported GUIDs must differ. Progress still advances for every
            ' item, so this stage adds 5 in total.
            For Each zoneItem As pnlTSDFrequency.ZoneItem In model.zones.Values
                If zoneItem.export Then
                    'add the zone
                    Dim zoneObj As New objFrequency
                    zoneObj.ZoneName = zoneItem.name
                    vZones.Add(zoneItem.guid, zoneObj)
                    zones.Add(zoneItem.guid)
                    vZoneItems.Add(zoneItem)
                End If

                percent += (1 / model.zones.Count) * 5 ' first 5 % (calc1]
                genThread.ReportProgress(CInt(percent))
            Next

            'setup variable names
            Dim var As Integer = 1                  'start at 1
            ' var is written inside this loop but depends only on the two flags. It therefore ends
            ' with the same value for every row and serves as the first band slot in every
            ' counting mode below.
            For Each zone In vZones.Values
                zone.Timeframe = reportGlobals.RM.GetString("F_TimeframeYear")
                ' Reserves the leading slots and sets var to the first free slot. With both flags,
                ' slots 1 to 4 go to average difference, peak, day and hour, and var is 5. Average
                ' only uses slot 1 (var 2). Peak only uses slots 1 to 3 (var 4). With neither
                ' flag, var stays 1.
                If blAverage And blPeak Then
                    zone.SetVarName(1, reportGlobals.RM.GetString("AvgDiff"))
                    zone.SetVarName(2, reportGlobals.RM.GetString("Peak"))
                    zone.SetVarName(3, reportGlobals.RM.GetString("Day"))
                    zone.SetVarName(4, reportGlobals.RM.GetString("Hour"))
                    var = 5
                ElseIf blAverage And Not blPeak Then
                    zone.SetVarName(1, reportGlobals.RM.GetString("AvgDiff"))
                    var = 2
                ElseIf Not blAverage And blPeak Then
                    zone.SetVarName(1, reportGlobals.RM.GetString("Peak"))
                    zone.SetVarName(2, reportGlobals.RM.GetString("Day"))
                    zone.SetVarName(3, reportGlobals.RM.GetString("Hour"))
                    var = 4
                End If

                percent += (1 / vZones.Values.Count) * 5 ' 5% (calc2)
                genThread.ReportProgress(CInt(percent))
            Next

            'dictionary of zones with months
            Dim vMonths As New List(Of Dictionary(Of String, objFrequency))
            ' Builds per-month copies of each row with a month label. The zone name and the first
            ' six variable names are copied, which carries over the average and peak names set
            ' just above. Band names are written later by the loop for the chosen frequency type.
            ' vMonths(m - 1) holds month m and is reached during counting through DayToMonth(day)
            ' - 1.
            If blMonthly Then
                For m = 1 To 12
                    Dim vMonth As New Dictionary(Of String, objFrequency)
                    For Each kvp As KeyValuePair(Of String, objFrequency) In vZones
                        Dim zone As objFrequency = kvp.Value
                        Dim Obj As New objFrequency
                        Obj.ZoneName = zone.ZoneName
                        Obj.Var1Name = zone.Var1Name
                        Obj.Var2Name = zone.Var2Name
                        Obj.Var3Name = zone.Var3Name
                        Obj.Var4Name = zone.Var4Name
                        Obj.Var5Name = zone.Var5Name
                        Obj.Var6Name = zone.Var6Name
                        ' The month number picks the localised timeframe label, so vMonths runs
                        ' January to December.
                        Select Case m
                            Case 1
                                Obj.Timeframe = RM.GetString("F_TimeframeJan")
                            Case 2
                                Obj.Timeframe = RM.GetString("F_TimeframeFeb")
                            Case 3
                                Obj.Timeframe = RM.GetString("F_TimeframeMar")
                            Case 4
                                Obj.Timeframe = RM.GetString("F_TimeframeApr")
                            Case 5
                                Obj.Timeframe = RM.GetString("F_TimeframeMay")
                            Case 6
                                Obj.Timeframe = RM.GetString("F_TimeframeJun")
                            Case 7
                                Obj.Timeframe = RM.GetString("F_TimeframeJul")
                            Case 8
                                Obj.Timeframe = RM.GetString("F_TimeframeAug")
                            Case 9
                                Obj.Timeframe = RM.GetString("F_TimeframeSep")
                            Case 10
                                Obj.Timeframe = RM.GetString("F_TimeframeOct")
                            Case 11
                                Obj.Timeframe = RM.GetString("F_TimeframeNov")
                            Case 12
                                Obj.Timeframe = RM.GetString("F_TimeframeDec")
                        End Select
                        ' Uses the same key as the yearly row, so vMonths(month)(zoneKey) finds a
                        ' zone's month copy during counting.
                        vMonth.Add(kvp.Key, Obj)
                    Next
                    vMonths.Add(vMonth)

                    percent += (1 / 12) * 5 ' 5% (calc2)
                    genThread.ReportProgress(CInt(percent))

                Next
            Else
                ' Without monthly rows this stage still adds its 5, keeping the later percentages
                ' in line.
                percent += 5
                genThread.ReportProgress(CInt(percent))
            End If

            'get zone objects from TSD file
            Dim zoneIndex As Integer = 1
            ' Zones are numbered from 1 and read until GetZoneData returns Nothing. When two zones
            ' share a GUID, the first one found is kept.
            While CType(oRead.SimulationData, TSD.ISimulationData).GetBuildingData().GetZoneData(zoneIndex) IsNot Nothing
                Dim getZone As TSD.ZoneData = CType(oRead.SimulationData, TSD.ISimulationData).GetBuildingData().GetZoneData(zoneIndex)
                If Not vZoneTSDIndex.ContainsKey(getZone.zoneGUID) Then
                    vZoneTSDIndex.Add(getZone.zoneGUID, getZone)
                End If
                zoneIndex += 1
            End While

            'Create the basic detes for the zones/areas which have been selected via the controls.
            Dim buildingFilePath As String = oRead.SimulationData.buildingPath
            ' The building file named by the results document supplies the calendar, the weather
            ' year and the external pollutant value. If it cannot be opened, the results document
            ' is released and the report returns False.
            If Not CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(buildingFilePath, False) Then
                'msgbox and cancel export
                CYDAFEN.Controls.FileAccess.ClearCOMObject(oRead)
                oRead = Nothing
                Return False
            End If
            ' Opened read-only, and released as soon as the pollutant values are read, before the
            ' long counting pass.
            Dim oBuilding As TBD.TBDDocument = New TBD.TBDDocument
            oBuilding.openReadOnly(buildingFilePath)

            ' The calendar gives each day's day type, and GetDayTypeScheds maps each day-type name
            ' to the panel schedule chosen for it.
            Dim oCalendar As TBD.Calendar = oBuilding.Building.GetCalendar
            Dim schedules As Dictionary(Of String, pnlTSDFrequency.ScheduleItem) = .GetDayTypeScheds()

            ' Flags are indexed by zero-based hour of the year, (day - 1) * 24 + hour - 1, giving
            ' 8760 entries. The counting loops read them with iHour - 1, where iHour is 1-based.
            Dim hoursIncluded(8759) As Boolean  'array of flags indicating which hours have been included setting all to false
            For hourFlag As Integer = 0 To 8759
                hoursIncluded(hourFlag) = False
            Next

            ' Twelve counters of included hours, one per month, at index month - 1. A month left
            ' at zero has its monthly rows cleared before output.
            Dim listMonths As New List(Of Integer)
            For m As Integer = 0 To 11
                listMonths.Add(0)
            Next

            'for all days in period
            'calcualte total days and hours for which any of the schedules are enabled
            Dim dayIncluded As Boolean = False          'flag to indicate day is included
            ' dayIndex is zero-based here. Calendar days are therefore fetched with dayIndex + 1,
            ' and DayToMonth receives the 1-based day.
            For dayIndex As Integer = startDay - 1 To endDay - 1
                'get day type
                Dim oDay As TBD.day = oCalendar.days(dayIndex + 1)
                ' Every day type in the range must have an entry in schedules; a missing name
                ' makes the Dictionary indexer throw KeyNotFoundException.
                Dim sch As pnlTSDFrequency.ScheduleItem = schedules(oDay.dayType.name)

                dayIncluded = False             'reset day added flag

                'if any schedule days enabled for the day type on any hour then add days by 1 and set LastDate
                For hourIndex As Integer = 0 To 23
                    ' An hour is included when the day type's schedule is not empty and its flag
                    ' for that hour is set. For example, a schedule with values(8) through
                    ' values(16) set adds 9 hours and one day for each day of that type.
                    If Not sch.empty And sch.values(hourIndex) = True Then

                        hoursIncluded(dayIndex * 24 + hourIndex) = True
                        hours += 1

                        ' Adds the hour to the count for the month of this day.
                        listMonths(DayToMonth(dayIndex + 1) - 1) += 1
                        dayIncluded = True

                    End If
                Next

                If dayIncluded Then
                    days += 1
                End If
            Next

            'Find all the data for the period selected and put into the potring object arrays.
            Dim year As String = oBuilding.Building.GetWeatherYear().name
            ' potOut is indexed 1 to 8760 by hour of the year, matching the 1-based hour the
            ' counting loops use; only the selected days are filled.
            Dim potOut(8760) As Single
            Dim potOut7a4 As Array
            Dim potOut7a17 As Array
            ' Temperature options take building result 2 and humidity takes result 1. potOut7a4 is
            ' also the series that options 4 and 5 compare zone temperatures against during
            ' counting.
            If .iParam = 1 Or .iParam = 2 Or .iParam = 4 Or .iParam = 5 Or .iParam = 0 Then
                potOut7a4 = CType(CType(oRead.SimulationData, TSD.ISimulationData).GetBuildingData().GetAnnualBuildingResult(2), Array) 'outdoor temperature
            ElseIf .iParam = 3 Then
                potOut7a17 = CType(CType(oRead.SimulationData, TSD.ISimulationData).GetBuildingData().GetAnnualBuildingResult(1), Array) 'outdoor relative humidity
            End If
            For i1 = startDay - 1 To endDay - 1
                For iCount = 1 To 24
                    ' For pollutant levels, every hour of the selected days gets the building's
                    ' single external pollutant value.
                    If .iParam = 6 Then
                        potOut((i1 * 24) + iCount) = oBuilding.Building.GetGeneralDetails.externalPollutant
                    End If
                Next

            Next

            'close extra components
            CYDAFEN.Controls.FileAccess.ClearCOMObject(oBuilding)
            ' Only the building object is released here; oRead stays open until the report data is
            ' built.
            oBuilding = Nothing

            ' tmp, tmp1 and tmp2 hold the start, end and band of whichever range applies, with
            ' temperature as the default. tmp3 is the excess x, used only by options 4 and 5. All
            ' four are later written to the XML.
            Dim tmp As Single = CType(.startTemp, Single)
            Dim tmp1 As Single = CType(.endTemp, Single)
            Dim tmp2 As Single = CType(.bandTemp, Single)
            Dim tmp3 As Single = CType(.xTemp, Single)
            ' results is the outdoor or external series handed to SetupZoneDetails; it defaults to
            ' the outdoor temperature series.
            Dim results As Array = potOut7a4
            Dim iParams As tsdZoneArray
            ' Options 0 and 4 share a zone array, as do options 2 and 5. Options 4 and 5 differ
            ' from 0 and 2 only by the outdoor-excess filter applied while counting.
            Select Case .iParam
                Case 0, 4
                    iParams = tsdZoneArray.dryBulbTemp 'dry bulb
                Case 1
                    iParams = tsdZoneArray.MRTemp 'mean radiant
                Case 2, 5
                    iParams = tsdZoneArray.resultantTemp 'resultant
                Case 3
                    iParams = tsdZoneArray.relativeHumidity 'humidity
                    tmp = CType(.startHum, Single)
                    tmp1 = CType(.endHum, Single)
                    tmp2 = CType(.bandHum, Single)
                    results = potOut7a17
                Case 6
                    iParams = tsdZoneArray.pollutant 'pollutant
                    tmp = CType(.startPoll, Single)
                    tmp1 = CType(.endPoll, Single)
                    tmp2 = CType(.bandPoll, Single)
                    results = potOut
            End Select

            ' Two converters are needed because each band label shows its lower and upper bound at
            ' once. Values go in through SetSIVal and come back through GetDisplayVal. Both get
            ' the same Init arguments for the parameter family. unit is also passed to
            ' SetupZoneDetails and supplies the pollutant unit string.
            Dim unit As TasUnit = New TasUnit
            Dim unit2 As TasUnit = New TasUnit
            Select Case .iParam
                Case 0, 1, 2, 4, 5
                    unit.Init(0, 21) 'temperature
                    unit2.Init(0, 21)
                Case 3
                    unit.Init(0, 202) 'humidity
                    unit2.Init(0, 202)
                Case 6
                    unit.Init(0, 211) 'pollutant
                    unit2.Init(0, 211)
            End Select
            percent += 5
            genThread.ReportProgress(CInt(percent))


            Dim vZoneData As Array
            ' The three counting modes share the slot layout that starts at var. Mode 0 puts each
            ' included hour into exactly one band. Mode 1 counts an hour under every threshold it
            ' reaches. Mode 2 does the same for each day's highest included hour.
            Select Case .iFreq
                Case 0 'Capture the AvgDiff on this pass.
                    Dim StartVar As Single = 0
                    ' EndVar is rounded to two decimals, and StartVar is re-rounded at each step.
                    ' This stops repeated Single additions from drifting, which would add or drop
                    ' a band label.
                    Dim EndVar As Single = CType(Math.Round(tmp1, 2), Single)
                    ' Slot of the open top band. It is taken from the first row only, because
                    ' every row gets the same number of band names.
                    Dim iOutputArrayElement As Integer = 0

                    For Each objFreqData As objFrequency In vZones.Values
                        StartVar = tmp
                        Dim comp1 As String
                        Dim comp2 As String
                        ' With iComp 0, bands include their lower bound (a ≤ x < b); with iComp 1
                        ' they include their upper bound (a < x ≤ b). These labels must match the
                        ' comparisons in the counting Select below.
                        If .iComp = 0 Then
                            comp1 = "<"
                            comp2 = "≤"
                        Else
                            comp1 = "≤"
                            comp2 = "<"
                        End If

                        Dim ivar As Integer = var
                        unit.SetSIVal(tmp)
                        ' The first band holds everything below the start. With var 1, start 18,
                        ' band 2 and end 28: slot 1 is "x < 18", slots 2 to 6 are "18 ≤ x < 20" to
                        ' "26 ≤ x < 28", and slot 7 is "28 ≤ x".
                        objFreqData.SetVarName(ivar, "x " & comp1 & " " & unit.GetDisplayVal.ToString("F2"))
                        ivar += 1

                        StartVar += tmp2
                        While StartVar <= EndVar

                            unit.SetSIVal(StartVar)
                            unit2.SetSIVal(StartVar - tmp2)

                            ' Each inner label shows the lower bound from unit2 and the upper
                            ' bound from unit, both with two decimals.
                            objFreqData.SetVarName(ivar, unit2.GetDisplayVal.ToString("F2") & " " & comp2 & " x " & comp1 & " " & unit.GetDisplayVal.ToString("F2"))
                            ivar += 1
                            StartVar = CType(Math.Round(StartVar + tmp2, 2), Single)
                        End While

                        ' The loop has left StartVar one band past the last upper bound, so
                        ' StartVar - tmp2 is the top of the range used for the open top band.
                        unit.SetSIVal(StartVar - tmp2)
                        objFreqData.SetVarName(ivar, unit.GetDisplayVal.ToString("F2") & " " & comp2 & " x ")

                        If iOutputArrayElement = 0 Then
                            iOutputArrayElement = ivar
                        End If

                    Next

                    ' Month rows get identical band names, so their counts line up column by
                    ' column with the yearly rows.
                    If blMonthly Then
                        For Each vMonth As Dictionary(Of String, objFrequency) In vMonths
                            For Each objFreqData As objFrequency In vMonth.Values
                                StartVar = tmp

                                Dim comp1 As String
                                Dim comp2 As String
                                If .iComp = 0 Then
                                    comp1 = "<"
                                    comp2 = "≤"
                                Else
                                    comp1 = "≤"
                                    comp2 = "<"
                                End If

                                Dim ivar As Integer = var
                                unit.SetSIVal(tmp)
                                objFreqData.SetVarName(ivar, "x " & comp1 & " " & unit.GetDisplayVal.ToString("F2"))
                                ivar += 1

                                StartVar += tmp2
                                While StartVar <= EndVar

                                    unit.SetSIVal(StartVar)
                                    unit2.SetSIVal(StartVar - tmp2)

                                    objFreqData.SetVarName(ivar, unit2.GetDisplayVal.ToString("F2") & " " & comp2 & " x " & comp1 & " " & unit.GetDisplayVal.ToString("F2"))
                                    ivar += 1

                                    StartVar = CType(Math.Round(StartVar + tmp2, 2), Single)

                                End While

                                unit.SetSIVal(StartVar - tmp2)
                                objFreqData.SetVarName(ivar, unit.GetDisplayVal.ToString("F2") & " " & comp2 & " x ")
                            Next
                        Next
                    End If

                    'Get the readings in from the Potorium file to be compared.
                    For Each zoneKey As String In zones
                        Dim objFreqData As objFrequency = vZones(zoneKey)
                        ' SetupZoneDetails returns the zone's series for the chosen iParams, read
                        ' here with GetValue(iHour) at 1-based hours. It also receives the flags,
                        ' the included hours, the month tables and the unit for this report.
                        vZoneData = SetupZoneDetails(zoneKey, objFreqData, hours, results, blAverage, blPeak, startDay, endDay, iParams, vZoneTSDIndex, hoursIncluded, vMonths, listMonths, blMonthly, unit)
                        ' dayIndex is 1-based here, unlike in the schedule scan, hence iHour - 1
                        ' for the flag and DayToMonth(dayIndex) - 1 for the month table.
                        For dayIndex As Integer = startDay To endDay
                            For hourIndex As Integer = 1 To 24
                                ' For example, day 2 hour 1 gives iHour 25, which reads flag 24
                                ' and series element 25.
                                Dim iHour As Integer = ((dayIndex - 1) * 24) + hourIndex
                                If hoursIncluded(iHour - 1) = True Then
                                    Dim fCurrentVal As Single = CType(vZoneData.GetValue(iHour), Single)
                                    ' Rounds the value through the "F" fixed-point format before
                                    ' comparing, so bounds are tested against the formatted value
                                    ' and not the raw Single.
                                    fCurrentVal = Single.Parse(Format(fCurrentVal, "F"))
                                    StartVar = tmp

                                    ' Options 4 and 5 count only hours where the zone exceeds that
                                    ' hour's outdoor temperature by more than x. For example, with
                                    ' x = 2, a zone at 25.0 and outdoor at 23.5 differ by 1.5, so
                                    ' the hour is skipped.
                                    Select Case .iParam
                                        Case 4, 5
                                            Dim fOutdoorTemp As Single = CType(potOut7a4(iHour), Single)
                                            fOutdoorTemp = Single.Parse(Format(fOutdoorTemp, "F"))

                                            'skip hours where the zone does not exceed outside by more than x
                                            If (fCurrentVal - fOutdoorTemp) <= tmp3 Then Continue For
                                    End Select

                                    If .iComp = 0 Then
                                        ' Select Case takes the first matching case. The top-band
                                        ' test therefore comes first, and the ascending "<" cases
                                        ' then place the value in the lowest band whose upper
                                        ' bound is above it. With start 18, band 2, end 28 and var
                                        ' 1: 17.9 goes to slot 1, 18.0 and 19.99 to slot 2, 27.5
                                        ' to slot 6, and 28.0 to slot 7.
                                        Select Case fCurrentVal
                                            Case Is >= tmp1
                                                objFreqData.IncrementVar(iOutputArrayElement)
                                                ' Each increment is repeated on the month copy of
                                                ' the same row when monthly output is on.
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(iOutputArrayElement)
                                                End If

                                            ' Only values below the start reach this case, because
                                            ' everything at or above the end was taken by the
                                            ' first case.
                                            Case Is < tmp
                                                objFreqData.IncrementVar(var)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var)
                                                End If

                                            Case Is < tmp + (1 * tmp2)
                                                objFreqData.IncrementVar(var + 1)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 1)
                                                End If

                                            Case Is < tmp + (2 * tmp2)
                                                objFreqData.IncrementVar(var + 2)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 2)
                                                End If

                                            Case Is < tmp + (3 * tmp2)
                                                objFreqData.IncrementVar(var + 3)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 3)
                                                End If

                                            Case Is < tmp + (4 * tmp2)
                                                objFreqData.IncrementVar(var + 4)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 4)
                                                End If

                                            Case Is < tmp + (5 * tmp2)
                                                objFreqData.IncrementVar(var + 5)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 5)
                                                End If

                                            Case Is < tmp + (6 * tmp2)
                                                objFreqData.IncrementVar(var + 6)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 6)
                                                End If

                                            Case Is < tmp + (7 * tmp2)
                                                objFreqData.IncrementVar(var + 7)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 7)
                                                End If

                                            Case Is < tmp + (8 * tmp2)
                                                objFreqData.IncrementVar(var + 8)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 8)
                                                End If

                                            Case Is < tmp + (9 * tmp2)
                                                objFreqData.IncrementVar(var + 9)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 9)
                                                End If

                                            Case Is < tmp + (10 * tmp2)
                                                objFreqData.IncrementVar(var + 10)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 10)
                                                End If

                                            Case Is < tmp + (11 * tmp2)
                                                objFreqData.IncrementVar(var + 11)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 11)
                                                End If

                                            Case Is < tmp + (12 * tmp2)
                                                objFreqData.IncrementVar(var + 12)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 12)
                                                End If

                                            Case Is < tmp + (13 * tmp2)
                                                objFreqData.IncrementVar(var + 13)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 13)
                                                End If

                                            Case Is < tmp + (14 * tmp2)
                                                objFreqData.IncrementVar(var + 14)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 14)
                                                End If

                                            Case Is < tmp + (15 * tmp2)
                                                objFreqData.IncrementVar(var + 15)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 15)
                                                End If

                                            Case Is < tmp + (16 * tmp2)
                                                objFreqData.IncrementVar(var + 16)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 16)
                                                End If

                                            Case Is < tmp + (17 * tmp2)
                                                objFreqData.IncrementVar(var + 17)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 17)
                                                End If

                                            Case Is < tmp + (18 * tmp2)
                                                objFreqData.IncrementVar(var + 18)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 18)
                                                End If

                                            Case Is < tmp + (19 * tmp2)
                                                objFreqData.IncrementVar(var + 19)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 19)
                                                End If

                                            Case Is < tmp + (20 * tmp2)
                                                objFreqData.IncrementVar(var + 20)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 20)
                                                End If

                                            Case Is < tmp + (21 * tmp2)
                                                objFreqData.IncrementVar(var + 21)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 21)
                                                End If

                                            Case Is < tmp + (22 * tmp2)
                                                objFreqData.IncrementVar(var + 22)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 22)
                                                End If

                                            Case Is < tmp + (23 * tmp2)
                                                objFreqData.IncrementVar(var + 23)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 23)
                                                End If

                                            Case Is < tmp + (24 * tmp2)
                                                objFreqData.IncrementVar(var + 24)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 24)
                                                End If

                                            Case Is < tmp + (25 * tmp2)
                                                objFreqData.IncrementVar(var + 25)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 25)
                                                End If

                                            Case Is < tmp + (26 * tmp2)
                                                objFreqData.IncrementVar(var + 26)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 26)
                                                End If

                                            Case Is < tmp + (27 * tmp2)
                                                objFreqData.IncrementVar(var + 27)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 27)
                                                End If

                                            Case Is < tmp + (28 * tmp2)
                                                objFreqData.IncrementVar(var + 28)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 28)
                                                End If

                                            Case Is < tmp + (29 * tmp2)
                                                objFreqData.IncrementVar(var + 29)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 29)
                                                End If

                                            Case Is < tmp + (30 * tmp2)
                                                objFreqData.IncrementVar(var + 30)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 30)
                                                End If

                                            Case Is < tmp + (31 * tmp2)
                                                objFreqData.IncrementVar(var + 31)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 31)
                                                End If

                                            Case Is < tmp + (32 * tmp2)
                                                objFreqData.IncrementVar(var + 32)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 32)
                                                End If

                                            Case Is < tmp + (33 * tmp2)
                                                objFreqData.IncrementVar(var + 33)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 33)
                                                End If

                                            Case Is < tmp + (34 * tmp2)
                                                objFreqData.IncrementVar(var + 34)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 34)
                                                End If

                                            Case Is < tmp + (35 * tmp2)
                                                objFreqData.IncrementVar(var + 35)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 35)
                                                End If

                                            Case Is < tmp + (36 * tmp2)
                                                objFreqData.IncrementVar(var + 36)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 36)
                                                End If

                                            Case Is < tmp + (37 * tmp2)
                                                objFreqData.IncrementVar(var + 37)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 37)
                                                End If

                                            Case Is < tmp + (38 * tmp2)
                                                objFreqData.IncrementVar(var + 38)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 38)
                                                End If

                                            Case Is < tmp + (39 * tmp2)
                                                objFreqData.IncrementVar(var + 39)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 39)
                                                End If

                                            Case Is < tmp + (40 * tmp2)
                                                objFreqData.IncrementVar(var + 40)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 40)
                                                End If

                                            Case Is < tmp + (41 * tmp2)
                                                objFreqData.IncrementVar(var + 41)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 41)
                                                End If

                                            Case Is < tmp + (42 * tmp2)
                                                objFreqData.IncrementVar(var + 42)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 42)
                                                End If

                                            Case Is < tmp + (43 * tmp2)
                                                objFreqData.IncrementVar(var + 43)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 43)
                                                End If

                                            Case Is < tmp + (44 * tmp2)
                                                objFreqData.IncrementVar(var + 44)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 44)
                                                End If

                                            Case Is < tmp + (45 * tmp2)
                                                objFreqData.IncrementVar(var + 45)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 45)
                                                End If

                                            Case Is < tmp + (46 * tmp2)
                                                objFreqData.IncrementVar(var + 46)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 46)
                                                End If

                                            Case Is < tmp + (47 * tmp2)
                                                objFreqData.IncrementVar(var + 47)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 47)
                                                End If

                                            ' The cases stop at var + 48. The 50-column limit
                                            ' keeps the inner band count at 48 or fewer, so every
                                            ' value below the end finds a case.
                                            Case Is < tmp + (48 * tmp2)
                                                objFreqData.IncrementVar(var + 48)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 48)
                                                End If
                                        End Select
                                    Else
                                        ' iComp 1 mirrors the table with the bounds moved. Values
                                        ' above the end go to the top slot, values at or below the
                                        ' start to slot var, and each band takes values up to and
                                        ' including its upper bound. With start 18, band 2 and end
                                        ' 28: 20.0 goes to var + 1, 20.01 to var + 2, and 28.0 to
                                        ' var + 5, not the top slot.
                                        Select Case fCurrentVal
                                            Case Is > tmp1
                                                objFreqData.IncrementVar(iOutputArrayElement)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(iOutputArrayElement)
                                                End If

                                            Case Is <= tmp
                                                objFreqData.IncrementVar(var)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var)
                                                End If

                                            Case Is <= tmp + (1 * tmp2)
                                                objFreqData.IncrementVar(var + 1)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 1)
                                                End If

                                            Case Is <= tmp + (2 * tmp2)
                                                objFreqData.IncrementVar(var + 2)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 2)
                                                End If

                                            Case Is <= tmp + (3 * tmp2)
                                                objFreqData.IncrementVar(var + 3)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 3)
                                                End If

                                            Case Is <= tmp + (4 * tmp2)
                                                objFreqData.IncrementVar(var + 4)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 4)
                                                End If

                                            Case Is <= tmp + (5 * tmp2)
                                                objFreqData.IncrementVar(var + 5)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 5)
                                                End If

                                            Case Is <= tmp + (6 * tmp2)
                                                objFreqData.IncrementVar(var + 6)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 6)
                                                End If

                                            Case Is <= tmp + (7 * tmp2)
                                                objFreqData.IncrementVar(var + 7)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 7)
                                                End If

                                            Case Is <= tmp + (8 * tmp2)
                                                objFreqData.IncrementVar(var + 8)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 8)
                                                End If

                                            Case Is <= tmp + (9 * tmp2)
                                                objFreqData.IncrementVar(var + 9)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 9)
                                                End If

                                            Case Is <= tmp + (10 * tmp2)
                                                objFreqData.IncrementVar(var + 10)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 10)
                                                End If

                                            Case Is <= tmp + (11 * tmp2)
                                                objFreqData.IncrementVar(var + 11)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 11)
                                                End If

                                            Case Is <= tmp + (12 * tmp2)
                                                objFreqData.IncrementVar(var + 12)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 12)
                                                End If

                                            Case Is <= tmp + (13 * tmp2)
                                                objFreqData.IncrementVar(var + 13)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 13)
                                                End If

                                            Case Is <= tmp + (14 * tmp2)
                                                objFreqData.IncrementVar(var + 14)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 14)
                                                End If

                                            Case Is <= tmp + (15 * tmp2)
                                                objFreqData.IncrementVar(var + 15)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 15)
                                                End If

                                            Case Is <= tmp + (16 * tmp2)
                                                objFreqData.IncrementVar(var + 16)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 16)
                                                End If

                                            Case Is <= tmp + (17 * tmp2)
                                                objFreqData.IncrementVar(var + 17)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 17)
                                                End If

                                            Case Is <= tmp + (18 * tmp2)
                                                objFreqData.IncrementVar(var + 18)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 18)
                                                End If

                                            Case Is <= tmp + (19 * tmp2)
                                                objFreqData.IncrementVar(var + 19)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 19)
                                                End If

                                            Case Is <= tmp + (20 * tmp2)
                                                objFreqData.IncrementVar(var + 20)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 20)
                                                End If

                                            Case Is <= tmp + (21 * tmp2)
                                                objFreqData.IncrementVar(var + 21)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 21)
                                                End If

                                            Case Is <= tmp + (22 * tmp2)
                                                objFreqData.IncrementVar(var + 22)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 22)
                                                End If

                                            Case Is <= tmp + (23 * tmp2)
                                                objFreqData.IncrementVar(var + 23)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 23)
                                                End If

                                            Case Is <= tmp + (24 * tmp2)
                                                objFreqData.IncrementVar(var + 24)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 24)
                                                End If

                                            Case Is <= tmp + (25 * tmp2)
                                                objFreqData.IncrementVar(var + 25)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 25)
                                                End If

                                            Case Is <= tmp + (26 * tmp2)
                                                objFreqData.IncrementVar(var + 26)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 26)
                                                End If

                                            Case Is <= tmp + (27 * tmp2)
                                                objFreqData.IncrementVar(var + 27)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 27)
                                                End If

                                            Case Is <= tmp + (28 * tmp2)
                                                objFreqData.IncrementVar(var + 28)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 28)
                                                End If

                                            Case Is <= tmp + (29 * tmp2)
                                                objFreqData.IncrementVar(var + 29)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 29)
                                                End If

                                            Case Is <= tmp + (30 * tmp2)
                                                objFreqData.IncrementVar(var + 30)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 30)
                                                End If

                                            Case Is <= tmp + (31 * tmp2)
                                                objFreqData.IncrementVar(var + 31)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 31)
                                                End If

                                            Case Is <= tmp + (32 * tmp2)
                                                objFreqData.IncrementVar(var + 32)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 32)
                                                End If

                                            Case Is <= tmp + (33 * tmp2)
                                                objFreqData.IncrementVar(var + 33)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 33)
                                                End If

                                            Case Is <= tmp + (34 * tmp2)
                                                objFreqData.IncrementVar(var + 34)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 34)
                                                End If

                                            Case Is <= tmp + (35 * tmp2)
                                                objFreqData.IncrementVar(var + 35)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 35)
                                                End If

                                            Case Is <= tmp + (36 * tmp2)
                                                objFreqData.IncrementVar(var + 36)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 36)
                                                End If

                                            Case Is <= tmp + (37 * tmp2)
                                                objFreqData.IncrementVar(var + 37)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 37)
                                                End If

                                            Case Is <= tmp + (38 * tmp2)
                                                objFreqData.IncrementVar(var + 38)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 38)
                                                End If

                                            Case Is <= tmp + (39 * tmp2)
                                                objFreqData.IncrementVar(var + 39)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 39)
                                                End If

                                            Case Is <= tmp + (40 * tmp2)
                                                objFreqData.IncrementVar(var + 40)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 40)
                                                End If

                                            Case Is <= tmp + (41 * tmp2)
                                                objFreqData.IncrementVar(var + 41)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 41)
                                                End If

                                            Case Is <= tmp + (42 * tmp2)
                                                objFreqData.IncrementVar(var + 42)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 42)
                                                End If

                                            Case Is <= tmp + (43 * tmp2)
                                                objFreqData.IncrementVar(var + 43)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 43)
                                                End If

                                            Case Is <= tmp + (44 * tmp2)
                                                objFreqData.IncrementVar(var + 44)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 44)
                                                End If

                                            Case Is <= tmp + (45 * tmp2)
                                                objFreqData.IncrementVar(var + 45)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 45)
                                                End If

                                            Case Is <= tmp + (46 * tmp2)
                                                objFreqData.IncrementVar(var + 46)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 46)
                                                End If

                                            Case Is <= tmp + (47 * tmp2)
                                                objFreqData.IncrementVar(var + 47)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 47)
                                                End If

                                            Case Is <= tmp + (48 * tmp2)
                                                objFreqData.IncrementVar(var + 48)
                                                If blMonthly Then
                                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(var + 48)
                                                End If
                                        End Select
                                    End If
                                End If
                            Next
                        Next
                        ' Each row adds 50 / zones.Count, so this pass moves progress by 50 in
                        ' total.
                        percent += (1 / zones.Count * 50) '20-70% (calc3]
                        genThread.ReportProgress(CInt(percent))
                    Next
                Case 1 'Find Cumulative Frequency of Hours of when conditions are met. (Hours exceed)
                    ' Thresholds run from start to end in band steps, one slot each starting at
                    ' var. A slot counts hours at or above its threshold (iComp 0) or strictly
                    ' above it (iComp 1).
                    Dim StartVar As Single = tmp

                    Dim compText As String
                    If .iComp = 0 Then
                        compText = "≥"
                    Else
                        compText = ">"
                    End If

                    ' Threshold labels use one decimal, unlike the two in the banded table. With
                    ' start 18, band 2 and end 28, slots var to var + 5 read from "x ≥ 18.0" to "x
                    ' ≥ 28.0" when displayed in the same unit.
                    For Each objFreqData As objFrequency In vZones.Values
                        StartVar = tmp
                        Dim ivar As Integer = var
                        While StartVar <= tmp1
                            unit.SetSIVal(StartVar)
                            objFreqData.SetVarName(ivar, "x " & compText & " " & unit.GetDisplayVal.ToString("F1"))
                            StartVar += tmp2
                            ivar += 1
                        End While
                    Next

                    ' vMonths is empty unless monthly output was chosen, so this loop needs no
                    ' blMonthly test.
                    For Each vMonth As Dictionary(Of String, objFrequency) In vMonths
                        StartVar = tmp
                        For Each objFreqData As objFrequency In vMonth.Values
                            StartVar = tmp
                            Dim ivar As Integer = var
                            While StartVar <= tmp1
                                unit.SetSIVal(StartVar)
                                objFreqData.SetVarName(ivar, "x " & compText & " " & unit.GetDisplayVal.ToString("F1"))
                                StartVar += tmp2
                                ivar += 1
                            End While
                        Next
                    Next

                    'Get the readings in from the Potorium file to be compared.
                    For Each zoneKey As String In zones
                        Dim objFreqData As objFrequency = vZones(zoneKey)
                        vZoneData = SetupZoneDetails(zoneKey, objFreqData, hours, results, blAverage, blPeak, startDay, endDay, iParams, vZoneTSDIndex, hoursIncluded, vMonths, listMonths, blMonthly, unit)
                        For dayIndex As Integer = startDay To endDay
                            For hourIndex As Integer = 1 To 24
                                Dim iHour As Integer = ((dayIndex - 1) * 24) + hourIndex
                                If hoursIncluded(iHour - 1) = True Then
                                    Dim iVar As Integer = var
                                    Dim fCurrentVal As Single = CType(vZoneData.GetValue(iHour), Single)
                                    StartVar = tmp
                                    fCurrentVal = Single.Parse(Format(fCurrentVal, "F"))

                                    Select Case .iParam
                                        ' Same outdoor-excess filter as the banded table.
                                        Case 4, 5
                                            Dim fOutdoorTemp As Single = CType(potOut7a4(iHour), Single)
                                            fOutdoorTemp = Single.Parse(Format(fOutdoorTemp, "F"))
                                            If fCurrentVal - fOutdoorTemp <= tmp3 Then Continue For
                                    End Select

                                    ' Walks the thresholds upward and stops at the first one the
                                    ' value does not reach, so an hour counts in every slot up to
                                    ' its value. With thresholds 18, 20 … 28 and iComp 0, a value
                                    ' of 23.0 increments var to var + 2, and 24.0 also increments
                                    ' var + 3; with iComp 1, 24.0 stops before var + 3.
                                    While StartVar <= tmp1
                                        If .iComp = 0 Then

                                            If fCurrentVal < StartVar Then
                                                Exit While
                                            End If
                                        Else

                                            If fCurrentVal <= StartVar Then
                                                Exit While
                                            End If

                                        End If
                                        objFreqData.IncrementVar(iVar)
                                        If blMonthly Then
                                            vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(iVar)
                                        End If
                                        StartVar += tmp2
                                        iVar += 1
                                    End While
                                End If
                            Next
                        Next
                        percent += (1 / zones.Count * 50) '20-70% (calc3]
                        genThread.ReportProgress(CInt(percent))
                    Next

                Case 2 'Find Cumulative Frequency of Days of when conditions are met. (Days exceed)
                    Dim StartVar As Single = tmp

                    Dim compText As String
                    If .iComp = 0 Then
                        compText = "≥"
                    Else
                        compText = ">"
                    End If

                    For Each objFreqData As objFrequency In vZones.Values
                        StartVar = tmp
                        Dim ivar As Integer = var
                        While StartVar <= tmp1
                            unit.SetSIVal(StartVar)
                            objFreqData.SetVarName(ivar, "x " & compText & " " & unit.GetDisplayVal.ToString("F1"))
                            StartVar += tmp2
                            ivar += 1
                        End While
                    Next

                    For Each vMonth As Dictionary(Of String, objFrequency) In vMonths
                        StartVar = tmp
                        For Each objFreqData As objFrequency In vMonth.Values
                            StartVar = tmp
                            Dim ivar As Integer = var
                            While StartVar <= tmp1
                                unit.SetSIVal(StartVar)
                                objFreqData.SetVarName(ivar, "x " & compText & " " & unit.GetDisplayVal.ToString("F1"))
                                StartVar += tmp2
                                ivar += 1
                            End While
                        Next
                    Next

                    'Get the readings in from the Potorium file to be compared.
                    For Each zoneKey As String In zones
                        Dim objFreqData As objFrequency = vZones(zoneKey)
                        vZoneData = SetupZoneDetails(zoneKey, objFreqData, hours, results, blAverage, blPeak, startDay, endDay, iParams, vZoneTSDIndex, hoursIncluded, vMonths, listMonths, blMonthly, unit)
                        For dayIndex As Integer = startDay To endDay
                            ' This mode works on each day's highest included hour. The value -9999
                            ' remains when a day has no included hours, and such a day reaches no
                            ' threshold above -9999.
                            Dim maxHour As Single = -9999
                            For hourIndex As Integer = 1 To 24
                                Dim iHour As Integer = ((dayIndex - 1) * 24) + hourIndex
                                If hoursIncluded(iHour - 1) = True Then
                                    ' GetValue returns Object, so this comparison is late-bound;
                                    ' the value becomes a Single only when it is the new maximum.
                                    If vZoneData.GetValue(iHour) > maxHour Then
                                        maxHour = CType(vZoneData.GetValue(iHour), Single)
                                    End If
                                End If
                            Next
                            StartVar = tmp
                            maxHour = Single.Parse(Format(maxHour, "F"))
                            Dim iVar As Integer = var
                            ' The same threshold walk as hour mode, done once per day on the daily
                            ' maximum, so the slots count days.
                            While StartVar <= tmp1
                                If .iComp = 0 Then
                                    If maxHour < StartVar Then Exit While
                                Else
                                    If maxHour <= StartVar Then Exit While

                                End If
                                objFreqData.IncrementVar(iVar)
                                If blMonthly Then
                                    vMonths(DayToMonth(dayIndex) - 1)(zoneKey).IncrementVar(iVar)
                                End If
                                StartVar += tmp2
                                iVar += 1
                            End While
                        Next
                        percent += (1 / zones.Count * 50) '20-70% (calc3]
                        genThread.ReportProgress(CInt(percent))
                    Next

            End Select

            ' The three sources are filled in the order they are added: frequency rows under index
            ' 1, day types under 2 and schedules under 3.
            AddDataSource("CYDAFEN_ReportGenerator_objFrequency")

            ' Yearly rows are added first, then month rows.
            For Each zoneFreq In vZones.Values
                AddDataSourceItem(1, zoneFreq)
            Next
            ' Months with no included hours are emptied. Month rows are then added for each month
            ' the day range touches, in order from startDay, so a range inside one month adds only
            ' that month's rows.
            If blMonthly Then
                For m As Integer = 0 To 11
                    If listMonths(m) = 0 Then
                        vMonths(m).Clear()
                    End If
                Next

                Dim uniqueMonths As New List(Of Integer)
                For d2 As Integer = startDay To endDay
                    Dim m As Integer = DayToMonth(d2)
                    ' The same month comes up for every day it contains, so this check keeps each
                    ' month once.
                    If Not uniqueMonths.Contains(m) Then
                        uniqueMonths.Add(m)
                    End If
                Next

                For Each m As Integer In uniqueMonths
                    For Each zoneObj As objFrequency In vMonths(m - 1).Values
                        AddDataSourceItem(1, zoneObj)
                    Next
                Next
            End If
            percent += 5
            genThread.ReportProgress(CInt(percent))

            'Capture the DayType information.
            AddDataSource("CYDAFEN_ReportGenerator_objFreqDayType")

            Dim schScheds As New List(Of pnlTSDFrequency.ScheduleItem)
            Dim schDayTypes As New List(Of DayScheduleXML)
            ' Lists only day types with a non-empty schedule. schScheds keeps each schedule once
            ' even when several day types share it, while schDayTypes keeps one entry per day type
            ' for the XML.
            For Each getSchedule In schedules
                If Not getSchedule.Value.empty Then
                    Dim objSched = New objFreqDayType
                    objSched.Name = getSchedule.Key
                    objSched.Schedule = getSchedule.Value.name
                    AddDataSourceItem(2, objSched)
                    If Not schScheds.Contains(getSchedule.Value) Then
                        schScheds.Add(getSchedule.Value)
                    End If

                    Dim schObj As New DayScheduleXML
                    schObj.DayType = getSchedule.Key
                    schObj.Schedule = getSchedule.Value.name
                    schDayTypes.Add(schObj)
                End If
            Next

            percent += 5
            genThread.ReportProgress(CInt(percent))

            'Capture the scheduling information.
            AddDataSource("CYDAFEN_ReportGenerator_objFreqSched")

            ' Each distinct schedule becomes one row whose Var1 to Var24 hold "1" or "0" for hours
            ' 1 to 24, taken from values(0) to values(23).
            Dim schList As New List(Of pnlTSDFrequency.ScheduleItem)
            For Each schItem In schScheds
                Dim schFreq As New objFreqSched

                schFreq.Name = schItem.name
                For hi = 1 To 24
                    Dim hourFlag As String = "0"

                    If schItem.values(hi - 1) Then
                        hourFlag = "1"
                    End If
                    Select Case hi
                        Case 1
                            schFreq.Var1 = hourFlag
                        Case 2
                            schFreq.Var2 = hourFlag
                        Case 3
                            schFreq.Var3 = hourFlag
                        Case 4
                            schFreq.Var4 = hourFlag
                        Case 5
                            schFreq.Var5 = hourFlag
                        Case 6
                            schFreq.Var6 = hourFlag
                        Case 7
                            schFreq.Var7 = hourFlag
                        Case 8
                            schFreq.Var8 = hourFlag
                        Case 9
                            schFreq.Var9 = hourFlag
                        Case 10
                            schFreq.Var10 = hourFlag
                        Case 11
                            schFreq.Var11 = hourFlag
                        Case 12
                            schFreq.Var12 = hourFlag
                        Case 13
                            schFreq.Var13 = hourFlag
                        Case 14
                            schFreq.Var14 = hourFlag
                        Case 15
                            schFreq.Var15 = hourFlag
                        Case 16
                            schFreq.Var16 = hourFlag
                        Case 17
                            schFreq.Var17 = hourFlag
                        Case 18
                            schFreq.Var18 = hourFlag
                        Case 19
                            schFreq.Var19 = hourFlag
                        Case 20
                            schFreq.Var20 = hourFlag
                        Case 21
                            schFreq.Var21 = hourFlag
                        Case 22
                            schFreq.Var22 = hourFlag
                        Case 23
                            schFreq.Var23 = hourFlag
                        Case 24
                            schFreq.Var24 = hourFlag

                    End Select
                Next
                ' schList keeps the same schedules in the same order for the XML.
                AddDataSourceItem(3, schFreq)
                schList.Add(schItem)
            Next

            Dim unitConverter As TasConverter = New TasConverter()
            ' bIsDayCount is set only for the cumulative-days mode. The two labels stay "Error" if
            ' an index falls outside the handled cases.
            Dim bIsDayCount As Boolean = False
            Dim strAggregationLabel As String = "Error"
            Dim strValueLabel As String = "Error"

            'Frequency (e.g. Cumulative Hours (void)
            Select Case .iFreq
                Case 0
                    strAggregationLabel = reportGlobals.RM.GetString("FrequencyHours")
                Case 1
                    strAggregationLabel = reportGlobals.RM.GetString("CumulativeFrequencyHours")
                Case 2
                    strAggregationLabel = reportGlobals.RM.GetString("CumulativeFrequencyDays")
                    bIsDayCount = True
            End Select

            'Parameter (e.g. Air Temperature (°C))
            Select Case .iParam
                Case 0
                    strValueLabel = reportGlobals.RM.GetString("AirTemperature")
                    ' For the three plain temperature options, GetGeneralSystem 0 selects °C and
                    ' any other value selects °F.
                    If unitConverter.GetGeneralSystem = 0 Then 'SI
                        strValueLabel &= " (°C)"
                    Else 'IP
                        strValueLabel &= " (°F)"
                    End If

                Case 1
                    strValueLabel = reportGlobals.RM.GetString("MeanRadiantTemperature")
                    If unitConverter.GetGeneralSystem = 0 Then 'SI
                        strValueLabel &= " (°C)"
                    Else 'IP
                        strValueLabel &= " (°F)"
                    End If

                Case 2
                    strValueLabel = reportGlobals.RM.GetString("ResultantTemperature")
                    If unitConverter.GetGeneralSystem = 0 Then 'SI
                        strValueLabel &= " (°C)"
                    Else 'IP
                        strValueLabel &= " (°F)"
                    End If

                ' Humidity gets no unit suffix. Options 4 and 5 append the x text typed in the
                ' panel in place of a unit.
                Case 3
                    strValueLabel = reportGlobals.RM.GetString("RelativeHumidity")
                Case 4
                    strValueLabel = reportGlobals.RM.GetString("ZoneAirTemperatureExceedingOutside") & " " & CType(.txtX, TextBox).Text
                Case 5
                    strValueLabel = reportGlobals.RM.GetString("ZoneResultantTemperatureExceedingOutside") & " " & CType(.txtX, TextBox).Text
                Case 6
                    strValueLabel = reportGlobals.RM.GetString("PollutantLevels")
                    ' The pollutant unit string comes from unit, which was initialised for
                    ' pollutants above.
                    strValueLabel &= " (" & unit.GetUnitString() & ")" 'the pollutant units

            End Select

            percent += 5
            genThread.ReportProgress(CInt(percent))

            'set parameters
            AddParameter("FilePath", FilePath)
            ' FileName is the last path segment after backslashes become slashes; for example
            ' runs\a.tsd gives a.tsd.
            AddParameter("FileName", FilePath.Replace("\", "/").Split("/"c).Last)
            ' NumVars1 is the column count worked out at the start, including the leading average
            ' and peak columns.
            AddParameter("NumVars1", vars)
            AddParameter("Weather", year)
            AddParameter("Average", blAverage)
            AddParameter("Peak", blPeak)
            ' Hours and Days are the totals from the schedule scan, and StartDay and EndDay are
            ' the panel's 1-based days.
            AddParameter("Hours", hours)
            AddParameter("bDays", bIsDayCount)
            AddParameter("Aggregation", strAggregationLabel)
            AddParameter("Parameter", strValueLabel)
            AddParameter("StartDay", startDay)
            AddParameter("EndDay", endDay)
            AddParameter("Days", days)
            AddParameter("ReportName", RM.GetString("F_ReportName"))
            AddParameter("ReportAggregation", RM.GetString("F_ReportAggregation"))
            AddParameter("ReportParameter", RM.GetString("F_ReportParameter"))
            AddParameter("ReportDays", RM.GetString("F_ReportDays"))
            AddParameter("ReportHours", RM.GetString("F_ReportHours"))
            AddParameter("ReportStartDay", RM.GetString("F_ReportStartDay"))
            AddParameter("ReportEndDay", RM.GetString("F_ReportEndDay"))
            AddParameter("ReportDayType", RM.GetString("F_ReportDayType"))
            AddParameter("ReportSchedule", RM.GetString("F_ReportSchedule"))
            AddParameter("ScheduleName", RM.GetString("F_ScheduleName"))
            AddParameter("ZoneName", RM.GetString("F_ZoneName"))
            AddParameter("ReportHour", RM.GetString("F_ReportHour"))
            ' FreqType passes the raw iFreq so the report can tell the three counting modes apart.
            AddParameter("FreqType", .iFreq)


            'Code for AioXML generator
            If tsdDoc Is Nothing Then CYDAFEN.Controls.FileAccess.ClearCOMObject(oRead)
            oRead = Nothing

            Dim FreqItem As New FreqXMLItem
            ' Inside this nested With, dotted members refer to FreqItem, so the panel is named
            ' explicitly for its own fields.
            With FreqItem
                .FreqZoneItemList = vZoneItems
                .ExternalValuesOutput = panel.chkExternal.Checked
                .OutputMonthlyValues = blMonthly
                .PeakDataOutput = blPeak
                .AvgDiffOutput = blAverage
                ' tmp, tmp1 and tmp2 already hold the humidity or pollutant range when those
                ' options are chosen, whatever the property names say.
                .StartTempOrHum = tmp
                .EndTempOrHum = tmp1
                .Band = tmp2
                .XTemp = tmp3
                .StartDay = startDay
                .EndDay = endDay
                .ParameterInteger = panel.iParam
                .Parameter = strValueLabel
                .FreqTypeInteger = panel.iFreq
                .FreqType = strAggregationLabel
                .ComparisonTypeInteger = panel.iComp
                ' The comparison label follows iComp: 0 gives the inclusive form and 1 the strict
                ' form, matching the counting above.
                If panel.iComp = 0 Then
                    .ComparisonType = reportGlobals.RM.GetString("pnlTSDFrequency_GreaterThanOrEqual")
                Else
                    .ComparisonType = reportGlobals.RM.GetString("pnlTSDFrequency_GreaterThan")
                End If

                .ScheduleList = schList
                .DayScheduleList = schDayTypes

            End With

            ' Writes the collected settings through CreateXML, passing the type, the root name,
            ' the report path and the Freq.xml and .tsd arguments.
            CreateXML(FreqItem, GetType(FreqXMLItem), "FreqXMLItem", FilePath, "Freq.xml", ".tsd")

            percent += 5
            genThread.ReportProgress(CInt(percent))

            ' The return value is set only after every earlier stage has finished without
            ' returning False or throwing.
            CreateFrequencyReport = True
        End With

    End Function


#End Region

End Module
