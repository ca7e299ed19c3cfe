' Builds a solar gain check report from a simulation results file and the building file that the
' results point to. CreateSolarReport first reads the results document and totals each zone's
' hourly results for days 91 to 273, keeping the totals per zone GUID. It then releases that
' document and opens the building document to add geometry, daylight factor, activity and solar
' limit to each zone. Zones with no matching activity are dropped, and the rest become report data
' source items alongside weather and path parameters. Progress is reported to the background
' worker as 5, then +10, +50 and +30.
Imports System.ComponentModel
Imports System.IO
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data
Imports TasConv
Imports TBD
Imports TSD

Friend Module SolarMod

    Public Function CreateSolarReport(ByVal filepath As String, ByRef _genThread As BackgroundWorker) As Boolean
        Dim progressPercent As Double = 5
        Dim buildingFilepath As String = ""
        Dim tsdFilepath As String = filepath
        Dim dayFirst As Integer = 0
        Dim simData As TSD.SimulationData
        Dim tsdZone As TSD.ZoneData
        Dim c3Building As C3CkBuilding
        Dim c3Zone As C3CkZone
        Dim tbdBuilding As TBD.Building
        Dim tbdZone As TBD.zone
        Dim activityID As Integer
        Dim solarGenerator As New SolarGenerator
        Dim zoneindex As Integer
        Dim everythingExists As Boolean = True ' if true all new properties exists
        ' Returns False if the file cannot be opened read-only. An already open shared tsdDoc is
        ' reused, and a new document is only created and opened when none exists.
        If Not TryOpenFileReadOnly(tsdFilepath, False) Then Return False
        If tsdDoc Is Nothing Then
            tsdDoc = Nothing
            Retry.RetryAction(Sub() tsdDoc = New TSD.TSDDocument(), 5, 100)
            tsdDoc.openReadOnly(tsdFilepath)
        End If
        simData = tsdDoc.SimulationData
        buildingFilepath = simData.buildingPath
        Dim dayLast As Integer
        Dim daylight As Integer
        daylight = simData.firstDay
        dayLast = simData.lastDay
        ' The summing loop reads exactly days 91 to 273, so the results must cover that whole
        ' range. For example, a run with firstDay 100 or lastDay 250 is rejected here.
        If daylight > 91 Or dayLast < 273 Then
            MsgBox(RM.GetString("Error12_MissingResultsDataSolarCheck"))
            ClearCOMObject(tsdDoc)
            tsdDoc = Nothing
            Return False
        End If
        'Start of Mimics new Solar Gain Code  - Need TSD file first
        c3Building = New C3CkBuilding
        zoneindex = 1
        ' Zone indices in the results data start at 1, and the loop stops at the first Nothing.
        ' Each zone starts with SolarGain 0 so that the daily loop can add to it.
        Do While Not simData.GetBuildingData().GetZoneData(zoneindex) Is Nothing
            tsdZone = simData.GetBuildingData.GetZoneData(zoneindex)
            c3Zone = New C3CkZone
            c3Zone.GUID = tsdZone.zoneGUID
            c3Zone.SolarGain = 0
            c3Building.Zones.Add(c3Zone)
            zoneindex += 1
        Loop
        progressPercent += 10
        _genThread.ReportProgress(progressPercent)
        ' The dictionary holds the same C3CkZone objects as c3Building.Zones, so sums added
        ' through it also update the building's list. A duplicate GUID would make ToDictionary
        ' throw.
        Dim dictZone = c3Building.Zones.ToDictionary(Function(x) x.GUID)
        Dim DailyZoneResultsArray As Array
        For day = 91 To 273
            zoneindex = 1
            Do While Not simData.GetBuildingData().GetZoneData(zoneindex) Is Nothing
                tsdZone = simData.GetBuildingData.GetZoneData(zoneindex)
                ' Result type 7 is fetched for the day, and its entries 1 to 24 are added to the
                ' zone's running total.
                DailyZoneResultsArray = tsdZone.GetDailyZoneResult(day, 7)
                c3Zone = dictZone.Item(tsdZone.zoneGUID)
                For hour As Integer = 1 To 24
                    c3Zone.SolarGain += DailyZoneResultsArray(hour)
                Next hour
                zoneindex += 1
            Loop
            ' Each of the 183 days adds 50/183, so this loop contributes 50 points in total.
            progressPercent += ((1 / (273 - 91 + 1)) * 50)
            _genThread.ReportProgress(progressPercent)
        Next
        ' The results document is released before the building document is opened.
        ClearCOMObject(tsdDoc)
        tsdDoc = Nothing
        'load the TBD file
        If Not File.Exists(buildingFilepath) Then
            MsgBox(RM.GetString("Error13_FixTBDPathInTSD"), MsgBoxStyle.Exclamation, "UK Building Regulations Solar Gain Check")
            Return False
        End If
        If Not TryOpenFileReadOnly(buildingFilepath, False) Then Return False
        tbdDoc = Nothing
        Retry.RetryAction(Sub() tbdDoc = New TBD.TBDDocument(), 5, 100)
        tbdDoc.openReadOnly(buildingFilepath)
        tbdBuilding = tbdDoc.Building
        c3Building.WeatherFileName = tbdBuilding.GetWeatherYear.name
        c3Building.WeatherEnum = solarGenerator.StringToWeatherFile(tbdBuilding.GetWeatherYear.name)
        Dim country As RegsCountry = CType(args, pnlCriterion3ArgClass).country
        ' If the current mapping does not recognise the weather name, the 2016 mapping is tried
        ' instead. This clears everythingExists, which switches the zone loop to the 2021 activity
        ' lookup and calculation. The Wales and Scotland weather checks apply only on this
        ' fallback path.
        If c3Building.WeatherEnum = WeatherFileEnum.Unknown Then
            everythingExists = False
            c3Building.WeatherEnum = solarGenerator.StringToWeatherFile2016(tbdBuilding.GetWeatherYear.name)
            If c3Building.WeatherEnum = WeatherFileEnum.Unknown Then
                MsgBox(RM.GetString("Error14_UnknownWeatherFile"))
                ClearCOMObject(tbdDoc)
                tbdDoc = Nothing
                Return False
            ElseIf country = RegsCountry.Wales AndAlso c3Building.WeatherEnum <> WeatherFileEnum.Cardiff Then
                MsgBox(RM.GetString("Error16_WrongWeatherFileWales"))
                ClearCOMObject(tbdDoc)
                tbdDoc = Nothing
                Return False
            ElseIf country = RegsCountry.Scotland AndAlso c3Building.WeatherEnum <> WeatherFileEnum.Glasgow Then
                MsgBox(RM.GetString("Error17_WrongWeatherFileScotland"))
                ClearCOMObject(tbdDoc)
                tbdDoc = Nothing
                Return False
            End If
        End If
        ' Building zones are indexed from 0, unlike results zones. Only building zones whose GUID
        ' matched a results zone are filled in.
        zoneindex = 0
        Dim numOfZones = dictZone.Count
        Do While Not tbdBuilding.GetZone(zoneindex) Is Nothing
            tbdZone = tbdBuilding.GetZone(zoneindex)
            activityID = 0
            If dictZone.ContainsKey(tbdZone.GUID) Then
                c3Zone = dictZone.Item(tbdZone.GUID)
                c3Zone.Name = tbdZone.name
                c3Zone.Area = tbdZone.floorArea
                c3Zone.FacadeLength = tbdZone.facadeLength
                c3Zone.DaylightFactor = tbdZone.daylightFactor
                ' A stored daylight factor of 0 is replaced by a calculated one, and the value is
                ' rounded to 2 decimals either way.
                If c3Zone.DaylightFactor = 0 Then c3Zone.DaylightFactor = solarGenerator.CalcDF(tbdZone)
                c3Zone.DaylightFactor = Math.Round(c3Zone.DaylightFactor, 2)
                ' The activity ID comes from the zone's first internal condition and stays 0 when
                ' there is none.
                If Not tbdZone.GetIC(0) Is Nothing Then
                    activityID = tbdZone.GetIC(0).GetInternalGain.activityID
                End If
                If everythingExists Then
                    Dim thisAct = c3Building.ActivityLookupv4_1d(activityID)
                    If thisAct Is Nothing Then
                        dictZone.Remove(c3Zone.GUID)
                        c3Building.Zones.Remove(c3Zone)
                    Else
                        c3Zone.LitType = thisAct.TopLitSideLit
                        c3Zone.SolarGainCheck = thisAct.intSolarGainCheck
                        solarGenerator.CalcSolarVars(c3Zone, c3Building, tbdZone)
                        ' Percentage is how far gain is over the limit: a gain of 120 against a
                        ' limit of 100 gives 20, while a gain of 80 gives -20.
                        c3Zone.Percentage = ((c3Zone.SolarGain / c3Zone.SolarLimit) - 1) * 100
                    End If
                Else
                    Dim thisAct = c3Building.ActivityLookupv2021(activityID)
                    If thisAct Is Nothing Then
                        dictZone.Remove(c3Zone.GUID)
                        c3Building.Zones.Remove(c3Zone)
                    Else
                        c3Zone.LitType = thisAct.TopLitSideLit
                        c3Zone.SolarGainCheck = thisAct.intSolarGainCheck
                        solarGenerator.CalcSolarVars2021(c3Zone, c3Building, tbdZone)
                        c3Zone.Percentage = ((c3Zone.SolarGain / c3Zone.SolarLimit) - 1) * 100
                    End If
                End If
                ' numOfZones was counted before any removals, so each matched zone adds 30 divided
                ' by the number of results zones.
                progressPercent += ((1 / numOfZones) * 30)
                _genThread.ReportProgress(progressPercent)
            End If
            zoneindex += 1
        Loop
        ' set the datasource
        ClearDataSources()
        ClearParameters()
        ClearCOMObject(tbdDoc)
        tbdDoc = Nothing
        ClearDataSources()
        ClearParameters()
        AddDataSource("CYDAFEN_ReportGenerator_objSolarGain")
        Dim newobjSolarGain As objSolarGain
        For Each zone As C3CkZone In c3Building.Zones
            ' A nonzero SolarGainCheck becomes True in the report row.
            newobjSolarGain = New objSolarGain(zone.Name, zone.FacadeLength, zone.Area, CInt(zone.LitType), zone.SolarGain, zone.SolarLimit, zone.InternalBlinds, zone.SolarGainCheck <> 0, zone.Percentage, zone.DaylightFactor)
            AddDataSourceItem(1, newobjSolarGain)
        Next
        AddParameter("WeatherFile", c3Building.WeatherFileName)
        ' FileName is the part after the last slash or backslash, so "C:\a\b.tsd" gives "b.tsd".
        AddParameter("FileName", tsdFilepath.Replace("\", "/").Split("/"c).Last())
        AddParameter("FilePath", tsdFilepath)
        Return True
    End Function

End Module
