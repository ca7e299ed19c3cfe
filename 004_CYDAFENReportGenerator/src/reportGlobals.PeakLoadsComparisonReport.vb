' Builds a peak-loads comparison report from several simulation result (.tsd) files, and provides
' hour-by-hour helpers for zone averages and peaks. The report path reads the day range and the
' exported zones from the options panel and opens each listed .tsd file read-only. It checks that
' all files share one simulation period, sums the factored heating and cooling loads of the
' selected zones hour by hour, and records each file's peak as one report row before writing
' per-file settings XML. SetupZoneDetails scans an annual hourly series over a day range and a
' mask of selected hours, filling text fields with an average difference from external values
' and/or a peak with its day and hour, optionally per month through DayToMonth. Hourly positions
' are hours of a 365-day year, computed as (day-1)*24+hour.
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.reportEnums

Partial Public Module reportGlobals

    ''' <summary>
    ''' Returns the annual series it used: extArr itself for the "ext" key, otherwise the zone's
    ''' annual result for eZoneResult. It writes formatted strings into obj and, when bMonthly is
    ''' set, into monthlyvals(m)(_guid) for months 0..11. hours is a 0-based mask over the hours of
    ''' the year, and only hours in startDay..endDay whose mask entry is True are counted. With
    ''' bAverage set, Var1 holds the average and the peak goes in Var2..Var4; otherwise the peak
    ''' value, day and hour go in Var1..Var3. tu is reused for every conversion, so it keeps the
    ''' last SI value set.
    ''' </summary>
    Private Function SetupZoneDetails(_guid As String, obj As objFrequency, totHours As Integer, extArr As Array,
                                      bAverage As Boolean, bPeak As Boolean, startDay As Integer, endDay As Integer,
                                      eZoneResult As TSD.tsdZoneArray, tsddata As Dictionary(Of String, TSD.ZoneData),
                                      hours() As Boolean, monthlyvals As List(Of Dictionary(Of String, objFrequency)),
                                      monthlyhours As List(Of Integer), bMonthly As Boolean, ByRef tu As TasConv.TasUnit) As Array

        Dim zoneResult As Array

        ' The external series has no difference from itself, so its average is written as zero
        ' directly instead of being summed.
        If _guid = "ext" Then

            zoneResult = extArr

            If bAverage Then

                obj.Var1 = 0

                'For external data there is no need to set the value separately for metric and imperial displayunit
                If bMonthly Then
                    For m = 0 To 11
                        monthlyvals(m)(_guid).Var1 = 0
                    Next
                End If

            End If

            If bPeak Then

                ' Starting at -9999 lets any real value replace it. A month with no selected hour
                ' keeps -9999 with day and hour 0, and the annual peak keeps day and hour 0 if no
                ' hour is selected at all.
                Dim PeakHeatVal As Single = -9999
                Dim PeakHeatCalMonthly(11) As Single
                Dim PeakHeatDayMonthly(11) As Integer
                Dim PeakHeatHourMonthly(11) As Integer
                Dim PeakHeatDay As Integer
                Dim PeakHeatHour As Integer

                For m = 0 To 11
                    PeakHeatCalMonthly(m) = -9999
                Next

                For day = startDay To endDay

                    For hour As Integer = 1 To 24

                        ' index is the 1-based hour of the year; for example, day 2 hour 3 gives
                        ' 27. The mask is 0-based, so it is read at index-1, while the series is
                        ' read at index.
                        Dim index As Integer = (day - 1) * 24 + hour

                        If hours(index - 1) Then

                            ' The strict comparison keeps the first occurrence, so equal values
                            ' report the earliest day and hour.
                            If extArr.GetValue(index) > PeakHeatVal Then

                                PeakHeatVal = extArr(index)
                                PeakHeatDay = day
                                PeakHeatHour = hour

                            End If

                            If bMonthly Then

                                ' DayToMonth gives 1..12, which is turned here into the 0-based
                                ' monthly slot.
                                Dim mx As Integer = DayToMonth(day) - 1

                                If extArr.GetValue(index) > PeakHeatCalMonthly(mx) Then

                                    PeakHeatCalMonthly(mx) = extArr(index)
                                    PeakHeatDayMonthly(mx) = day
                                    PeakHeatHourMonthly(mx) = hour

                                End If

                            End If
                        End If

                    Next

                Next

                ' The slot layout depends on bAverage because Var1 already holds the average in
                ' that case.
                If bAverage Then

                    tu.SetSIVal(PeakHeatVal)

                    obj.Var2 = CStr(Format(tu.GetDisplayVal, "F"))
                    obj.Var3 = CStr(PeakHeatDay)
                    obj.Var4 = CStr(PeakHeatHour)

                    If bMonthly Then

                        For m = 0 To 11
                            With monthlyvals(m)(_guid)

                                tu.SetSIVal(PeakHeatCalMonthly(m))
                                .Var2 = CStr(Format(tu.GetDisplayVal, "F"))
                                .Var3 = CStr(PeakHeatDayMonthly(m))
                                .Var4 = CStr(PeakHeatHourMonthly(m))

                            End With

                        Next

                    End If

                Else

                    tu.SetSIVal(PeakHeatVal)

                    obj.Var1 = CStr(Format(tu.GetDisplayVal, "F"))
                    obj.Var2 = CStr(PeakHeatDay)
                    obj.Var3 = CStr(PeakHeatHour)

                    If bMonthly Then

                        For m = 0 To 11
                            With monthlyvals(m)(_guid)

                                tu.SetSIVal(PeakHeatCalMonthly(m))
                                .Var1 = CStr(Format(tu.GetDisplayVal, "F"))
                                .Var2 = CStr(PeakHeatDayMonthly(m))
                                .Var3 = CStr(PeakHeatHourMonthly(m))

                            End With

                        Next

                    End If
                End If
            End If
        Else

            ' For zones, the average is taken over the zone value minus the external value at the
            ' same hour, not over the raw zone value.
            zoneResult = tsddata(_guid).GetAnnualZoneResult(eZoneResult)

            If bAverage Then

                Dim monthlytotal(11) As Single

                For m = 0 To 11
                    monthlytotal(m) = 0
                Next

                Dim annualtotal As Single = 0

                For day = startDay To endDay

                    Dim m As Integer = DayToMonth(day) - 1

                    For hour As Integer = 1 To 24

                        Dim index As Integer = (day - 1) * 24 + hour

                        If hours(index - 1) Then

                            ' Example: a zone value of 24.5 and an external value of 10.0 at a
                            ' selected hour add 14.5 to both the annual total and that month's
                            ' total.
                            Dim val As Single = zoneResult(index) - extArr(index)
                            annualtotal += val
                            monthlytotal(m) += val

                        End If

                    Next

                Next

                ' The division is done in floating point, so a totHours of zero gives NaN or
                ' infinity rather than an exception.
                annualtotal /= totHours

                Dim tuImp As New TasConv.TasUnitClass
                tuImp.Init(0, 22)

                ' When the shared unit shows °F or the locally initialised unit shows °C, the
                ' difference is converted through the local unit object; otherwise the shared tu
                ' is used.
                If tu.GetUnitString = "°F" Or tuImp.GetUnitString = "°C" Then

                    tuImp.SetSIVal(annualtotal)
                    obj.Var1 = CStr(Format(tuImp.GetDisplayVal, "F"))

                Else

                    tu.SetSIVal(annualtotal)
                    obj.Var1 = CStr(Format(tu.GetDisplayVal, "F"))

                End If

                If bMonthly Then

                    For m = 0 To 11

                        ' Each month is divided by its own selected-hour count from monthlyhours.
                        ' A month with no selected hours divides 0 by 0 and yields NaN.
                        monthlytotal(m) /= monthlyhours(m)

                        With monthlyvals(m)(_guid)

                            If tu.GetUnitString = "°F" Or tuImp.GetUnitString = "°C" Then

                                tuImp.SetSIVal(monthlytotal(m))
                                .Var1 = CStr(Format(tuImp.GetDisplayVal, "F"))

                            Else

                                tu.SetSIVal(monthlytotal(m))
                                .Var1 = CStr(Format(tu.GetDisplayVal, "F"))

                            End If

                        End With

                    Next

                End If

            End If

            ' This is the same peak scan as for the external series, applied to the zone's annual
            ' result instead.
            If bPeak Then

                Dim PeakHeatVal As Single = -9999
                Dim PeakHeatCalMonthly(11) As Single
                Dim PeakHeatDayMonthly(11) As Integer
                Dim PeakHeatHourMonthly(11) As Integer
                Dim PeakHeatDay As Integer
                Dim PeakHeatHour As Integer

                For m = 0 To 11
                    PeakHeatCalMonthly(m) = -9999
                Next

                For day = startDay To endDay

                    For hour As Integer = 1 To 24

                        Dim index As Integer = (day - 1) * 24 + hour

                        If hours(index - 1) Then

                            If zoneResult.GetValue(index) > PeakHeatVal Then

                                PeakHeatVal = zoneResult(index)
                                PeakHeatDay = day
                                PeakHeatHour = hour

                            End If

                            If bMonthly Then

                                Dim mx As Integer = DayToMonth(day) - 1

                                If zoneResult.GetValue(index) > PeakHeatCalMonthly(mx) Then

                                    PeakHeatCalMonthly(mx) = zoneResult(index)
                                    PeakHeatDayMonthly(mx) = day
                                    PeakHeatHourMonthly(mx) = hour

                                End If

                            End If
                        End If

                    Next

                Next

                If bAverage Then

                    tu.SetSIVal(PeakHeatVal)

                    obj.Var2 = CStr(Format(tu.GetDisplayVal, "F"))
                    obj.Var3 = CStr(PeakHeatDay)
                    obj.Var4 = CStr(PeakHeatHour)

                    If bMonthly Then

                        For m = 0 To 11
                            With monthlyvals(m)(_guid)

                                tu.SetSIVal(PeakHeatCalMonthly(m))
                                .Var2 = CStr(Format(tu.GetDisplayVal, "F"))
                                .Var3 = CStr(PeakHeatDayMonthly(m))
                                .Var4 = CStr(PeakHeatHourMonthly(m))

                            End With

                        Next

                    End If

                Else

                    tu.SetSIVal(PeakHeatVal)

                    obj.Var1 = CStr(Format(tu.GetDisplayVal, "F"))
                    obj.Var2 = CStr(PeakHeatDay)
                    obj.Var3 = CStr(PeakHeatHour)

                    If bMonthly Then

                        For m = 0 To 11
                            With monthlyvals(m)(_guid)

                                tu.SetSIVal(PeakHeatCalMonthly(m))
                                .Var1 = CStr(Format(tu.GetDisplayVal, "F"))
                                .Var2 = CStr(PeakHeatDayMonthly(m))
                                .Var3 = CStr(PeakHeatHourMonthly(m))

                            End With

                        Next

                    End If

                End If

            End If
        End If

        Return zoneResult

    End Function
    ''' <summary>
    ''' Maps a day of a 365-day year to its month 1..12 using cumulative month lengths without a
    ''' leap day; for example, day 59 gives 2 and day 60 gives 3. Callers subtract 1 to index
    ''' 12-slot arrays, so the day must lie in 1..365; any other day returns -1.
    ''' </summary>
    Private Function DayToMonth(day As Integer) As Integer

        Select Case day

            Case 1 To 31 : Return 1
            Case 32 To 59 : Return 2
            Case 60 To 90 : Return 3
            Case 91 To 120 : Return 4
            Case 121 To 151 : Return 5
            Case 152 To 181 : Return 6
            Case 182 To 212 : Return 7
            Case 213 To 243 : Return 8
            Case 244 To 273 : Return 9
            Case 274 To 304 : Return 10
            Case 305 To 334 : Return 11
            Case 335 To 365 : Return 12

        End Select

        Return -1
    End Function

    ''' <summary>
    ''' Returns False only when a .tsd file cannot be opened read-only. A period mismatch between
    ''' files, or a day range outside the simulated days, throws with a localised message after the
    ''' opened documents are released. Progress starts at 5 and adds 5 for reading the panel, 5 for
    ''' loading zone data, 75 spread across load summation and peak search, and 5 at the end,
    ''' reaching 95.
    ''' </summary>
    Private Function CreatePeakLoadsComparisonReport(path As String) As Boolean

        Dim doc As pnlTSDPeakLoads = optionsPanel

        Dim rptProgress As Double = 5
        Dim colZoneData As New Dictionary(Of String, List(Of TSD.ZoneData))
        Dim docList As New List(Of TSD.TSDDocument)
        Dim buildingList As New List(Of String)

        ' Integer.Parse throws on non-numeric text before any file is opened.
        Dim startDay As Integer = Integer.Parse(doc.txtStart.Text)
        Dim endDay As Integer = Integer.Parse(doc.txtEnd.Text)

        Dim dicZoneLists As New Dictionary(Of String, List(Of pnlTSDPeakLoads.ZoneItem))
        Dim dicZones As New Dictionary(Of String, Dictionary(Of String, objPeakLoad))
        Dim dicZonesOpposite As New Dictionary(Of String, Dictionary(Of String, objPeakLoad))

        ' Each model entry gets two dictionaries keyed by zone GUID, holding separate heating and
        ' cooling objects for its exported zones. Dictionary.Add throws if two entries share a
        ' name or file path, or if a zone GUID repeats within an entry.
        For Each tsdItem In doc.model

            Dim dicZonesTsd As New Dictionary(Of String, objPeakLoad)
            Dim dicZonesTsdOpposite As New Dictionary(Of String, objPeakLoad)
            Dim SelectedZones As New List(Of pnlTSDPeakLoads.ZoneItem)

            For Each zn In tsdItem.zones.Values

                If zn.export Then

                    ' Peak heating and cooling separately for heating and cooling zones.
                    Dim pl As New objPeakLoad() With {.Name = zn.name, .IsHeating = True, .Factor = zn.factor}
                    dicZonesTsd.Add(zn.guid, pl)

                    Dim plOpposite As New objPeakLoad() With {.Name = zn.name, .IsHeating = False, .Factor = zn.factor}
                    dicZonesTsdOpposite.Add(zn.guid, plOpposite)

                    SelectedZones.Add(zn)

                End If

            Next

            dicZones.Add(tsdItem.name, dicZonesTsd)
            dicZonesOpposite.Add(tsdItem.name, dicZonesTsdOpposite)
            dicZoneLists.Add(tsdItem.filepath, SelectedZones)

            ' Adds 5 in total, spread evenly across the model entries.
            rptProgress += 1 / doc.model.Count * 5

            genThread.ReportProgress(rptProgress)

        Next

        For Each file As String In FilesList

            If file.EndsWith(".tsd") Then

                ' On failure, every document opened so far is released before returning.
                If Not FileAccess.TryOpenFileReadOnly(file, False) Then

                    For Each openedDoc As TSD.TSDDocument In docList

                        FileAccess.ClearCOMObject(openedDoc)

                    Next

                    Return False
                End If

                Dim td As New TSD.TSDDocument

                td.openReadOnly(file)

                docList.Add(td)

                ' Each distinct building path is collected only once.
                If Not buildingList.Contains(td.SimulationData.buildingPath) Then

                    buildingList.Add(td.SimulationData.buildingPath)

                End If

            End If

        Next

        ClearDataSources()
        ClearParameters()

        TypeField = ReportType.PeakLoadsComparison

        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptPeakLoadsComp.rdlc"
        AddDataSource("CYDAFEN_ReportGenerator_objPeakLoadCompare")

        Dim firstday As Integer = -1
        Dim lastday As Integer = -1

        For Each td In docList

            ' A document is paired with the model entry at the same position, so the .tsd files in
            ' FilesList must appear in the same order as doc.model.
            Dim name As String = doc.model(docList.IndexOf(td)).name

            Dim z = dicZones(name)

            Dim ztd As New List(Of TSD.ZoneData)

            ' The first document sets the reference period. Every later document must match both
            ' its first and last day, or the whole report is abandoned.
            If firstday = -1 Then

                firstday = td.SimulationData.firstDay

            Else

                If firstday <> td.SimulationData.firstDay Then

                    For Each td2 As TSD.TSDDocument In docList

                        FileAccess.ClearCOMObject(td2)

                    Next

                    Throw New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))

                End If

            End If

            If lastday = -1 Then

                lastday = td.SimulationData.lastDay

            Else

                If lastday <> td.SimulationData.lastDay Then

                    For Each td2 As TSD.TSDDocument In docList

                        FileAccess.ClearCOMObject(td2)

                    Next

                    Throw New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod"))

                End If

            End If

            Dim j As Integer = 1

            ' Zone data groups, and the zone data inside each group, are numbered from 1 and
            ' enumerated until a lookup returns Nothing.
            Do While td.SimulationData.GetZoneDataGroup(j) IsNot Nothing

                Dim zgroup = td.SimulationData.GetZoneDataGroup(j)

                Dim k As Integer = 1

                Do While zgroup.GetZoneData(k) IsNot Nothing

                    Dim zdata = zgroup.GetZoneData(k)

                    ' Only zones marked for export in this entry are kept, and each zone data
                    ' object is kept only once.
                    If z.ContainsKey(zdata.zoneGUID) Then

                        If Not ztd.Contains(zdata) Then

                            ztd.Add(zdata)

                        End If

                    End If

                    k += 1

                Loop

                j += 1

            Loop

            colZoneData.Add(name, ztd)

            rptProgress += 1 / docList.Count * 5
            genThread.ReportProgress(rptProgress)

        Next

        ' The requested range is checked only after all documents have been compared, so firstday
        ' and lastday are the period shared by every file.
        If startDay < firstday Then

            For Each td As TSD.TSDDocument In docList

                FileAccess.ClearCOMObject(td)

            Next

            Throw New Exception(RM.GetString("Error7_StartDayOutOfRange")) ' "Start Day is out of range for the TSD Files"

        End If

        If endDay > lastday Then

            For Each td As TSD.TSDDocument In docList

                FileAccess.ClearCOMObject(td)

            Next

            Throw New Exception(RM.GetString("Error8_EndDayOutOfRange")) ' "End Day is out of range for the TSD Files"

        End If


        For Each kp As KeyValuePair(Of String, List(Of TSD.ZoneData)) In colZoneData

            Dim name As String = kp.Key
            Dim list As List(Of TSD.ZoneData) = kp.Value

            Dim dic As Dictionary(Of String, objPeakLoad) = dicZones(name)
            Dim dicO As Dictionary(Of String, objPeakLoad) = dicZonesOpposite(name)

            Dim totPeakHeating As Double = 0
            Dim totPeakCooling As Double = 0
            Dim heatingDay As Integer = -1
            Dim coolingDay As Integer = -1
            Dim heatingHour As Integer = -1
            Dim coolingHour As Integer = -1

            ' Summations for the year.
            Dim yearHeatingData(8759) As Double
            Dim yearCoolingData(8759) As Double
            ' One slot per hour of a 365-day year, 0-based, summed over all selected zones of this
            ' file.
            For k As Integer = 0 To 8759

                yearHeatingData(k) = 0
                yearCoolingData(k) = 0

            Next

            For d = startDay To endDay

                ' Read data day.
                For Each ztd_Day In list

                    Dim pl As objPeakLoad = dic(ztd_Day.zoneGUID)
                    Dim plOpposite As objPeakLoad = dicO(ztd_Day.zoneGUID)

                    Dim heatingDayData As Array = ztd_Day.GetDailyZoneResult(d, TSD.tsdZoneArray.heatingLoad)
                    Dim coolingDayData As Array = ztd_Day.GetDailyZoneResult(d, TSD.tsdZoneArray.coolingLoad)

                    Dim dryBulbDayData As Array = ztd_Day.GetDailyZoneResult(d, TSD.tsdZoneArray.dryBulbTemp)
                    Dim resultantDayData As Array = ztd_Day.GetDailyZoneResult(d, TSD.tsdZoneArray.resultantTemp)

                    For h As Integer = 1 To 24 ' index at 1, That's why it's not 0 to 23.

                        ' Compute hours of the year, from the hours of the day, that's why index minus 1.
                        Dim hoursOfYear As Integer = (d - 1) * 24 + h

                        ' Each zone's hourly load is scaled by its factor before summing. For
                        ' example, a 1500 W hour with factor 2 adds 3000 to the total.
                        yearHeatingData(hoursOfYear - 1) += heatingDayData(h) * pl.Factor
                        yearCoolingData(hoursOfYear - 1) += coolingDayData(h) * plOpposite.Factor

                    Next

                Next

                ' Each of the two per-day loops adds 75/(2*count), spread over the days. With 3
                ' files, each file contributes 12.5 per loop, giving 75 in total.
                rptProgress += 1 / (1 + endDay - startDay) * (75 / (2 * colZoneData.Count))
                genThread.ReportProgress(rptProgress)

            Next

            ' Determine peak values.
            For d As Integer = startDay To endDay

                For h As Integer = 1 To 24

                    Dim index As Integer = (d - 1) * 24 + h - 1

                    ' Peaks start at 0, so only positive totals count; if no hour exceeds zero,
                    ' the day and hour stay -1. The strict comparison keeps the earliest hour when
                    ' values are equal.
                    If yearHeatingData(index) > totPeakHeating Then

                        totPeakHeating = yearHeatingData(index)
                        heatingDay = d
                        heatingHour = h

                    End If

                    If yearCoolingData(index) > totPeakCooling Then

                        totPeakCooling = yearCoolingData(index)
                        coolingDay = d
                        coolingHour = h

                    End If

                Next

                rptProgress += 1 / (1 + endDay - startDay) * (75 / (2 * colZoneData.Count))
                genThread.ReportProgress(rptProgress)

            Next

            totPeakCooling /= 1000.0 ' from W to kW
            totPeakHeating /= 1000.0

            ' Add peak cooling and heating (kW)
            Dim pk As New objPeakLoadCompare
            pk.TSD = name

            pk.TSDPeakCool = totPeakCooling
            pk.TSDPeakCoolDay = coolingDay
            pk.TSDPeakCoolHour = coolingHour
            ' Per-area values are not computed and are reported as 0.
            pk.TSDPeakCoolArea = 0

            pk.TSDPeakHeat = totPeakHeating
            pk.TSDPeakHeatDay = heatingDay
            pk.TSDPeakHeatHour = heatingHour
            pk.TSDPeakHeatArea = 0

            ' Adds one report row per .tsd file.
            AddDataSourceItem(1, pk)

        Next

        ' Every document is released except the one held in tsdDoc, which is left open.
        For Each td As TSD.TSDDocument In docList

            If td IsNot tsdDoc Then

                FileAccess.ClearCOMObject(td)

            End If

        Next

        AddParameter("FilePath", FilePath)
        ' Backslashes become slashes so that the name is the last path segment; for example,
        ' "C:\a\b.tsd" gives "b.tsd".
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/"c).Last)
        AddParameter("TempUnit", "degC")
        AddParameter("LoadUnit", "kW")
        AddParameter("LoadAreaUnit", "W/sqm")
        AddParameter("ReportName", RM.GetString("PLC_ReportName"))
        AddParameter("ReportPeakHeating", RM.GetString("PLC_ReportPeakHeating"))
        AddParameter("ReportPeakCooling", RM.GetString("PLC_ReportPeakCooling"))
        AddParameter("ReportTSD", RM.GetString("PLC_ReportTSD"))
        AddParameter("ReportDayHour", RM.GetString("PLC_ReportDayHour"))

        ' Writes one settings XML per model entry, holding the day range, the panel's heating and
        ' cooling design margins, and the exported zones for that file.
        For Each td In doc.model

            Dim xmlList As New PeakLoadsXMLItem

            xmlList.startDay = startDay
            xmlList.endDay = endDay
            xmlList.HeatingDesignMargin = doc.boilerMargin
            xmlList.CoolingDesignMargin = doc.chillerMargin
            xmlList.PeakLoadsZoneItemList = dicZoneLists(td.filepath)

            CreateXML(xmlList, GetType(PeakLoadsXMLItem), "PeakLoadsXMLItem", td.filepath, "PLC.xml", ".tsd")

        Next

        rptProgress += 5

        genThread.ReportProgress(rptProgress)

        Return True
    End Function

End Module
