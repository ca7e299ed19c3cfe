Imports CYDAFEN.Controls
Imports Microsoft.Reporting.WinForms
Imports System.Xml.Serialization
Imports System.Text
Imports S = System.String
Imports System.Resources
Imports DBNull = System.DBNull

Partial Public Module reportGlobals

#Region " Globally Available Properties and Variables"
#End Region

    Private Function CreateAnnualLoadsComparisonReport(ByVal filepath As S) As Boolean
        Dim opts As pnlTSDAnnualLoads = optionsPanel

        Dim progress As Double = 5.0

        Dim ZoneQuantities As New Dictionary(Of S, List(Of TSD.ZoneData))
        Dim tsdDocs As New Dictionary(Of S, TSD.TSDDocument)

        Dim BuildingNames As New List(Of S)
        Dim ZoneNames As New List(Of S)

        Dim comparer As New NaturalComparer

        Dim ZoneItems As New Dictionary(Of String, List(Of pnlTSDAnnualLoads.ZoneItem))
        Dim ZoneLoads As New Dictionary(Of S, Dictionary(Of S, ZoneAnnualLoads))
        Dim tsdNo As Integer = 0


        'Create a dictionary of the zones that have been "ticked" in the treeview.
        'This is the subset of 'Loads' that we will actually analyze independently of the others.
        For Each tsd As pnlTSDAnnualLoads.TSDItem In opts.model
            Dim SpIDs As New List(Of pnlTSDAnnualLoads.ZoneItem)
            Dim zoneList As New Dictionary(Of S, ZoneAnnualLoads)
            ' "C:/runs/Model.tsd" gives "Model". Every ".tsd" in the name is removed, not only the
            ' extension.
            Dim fileName As String = tsd.filepath.Replace("/", "\").Split("\").Last.Replace(".tsd", "")
            With tsd
                For Each z As pnlTSDAnnualLoads.ZoneItem In .zones.Values
                    If z.export Then
                        Dim newZone As New ZoneAnnualLoads With {.GUID = z.guid, .zoneName = z.name, .Multiplicity = z.factor, .tsdFileName = fileName, .tsdNo = tsdNo}
                        ' A GUID that repeats within one file makes Dictionary.Add throw.
                        ' ZoneNames is a list, so the same name from several files appears more
                        ' than once.
                        zoneList.Add(newZone.GUID, newZone)
                        ZoneNames.Add(newZone.zoneName)
                        SpIDs.Add(z)
                    End If
                Next

            End With

            ' Keyed by filepath, so the same file listed twice in the model throws here.
            ZoneItems.Add(tsd.filepath, SpIDs)
            ZoneLoads.Add(tsd.filepath, zoneList)

            Dim list As New List(Of TSD.ZoneData)
            ZoneQuantities.Add(tsd.filepath, list)

            tsdNo += 1

            ' Spreads 10 points across all model entries, taking progress from 5 to 15.
            progress += 1 / opts.model.Count * 10
            genThread.ReportProgress(progress)
        Next

        For Each File As S In FilesList
            'Checks each file location and opens simulation files
            If File.EndsWith(".tsd") Then

                ' If any file cannot be opened, the documents already opened are released before
                ' returning False.
                If Not FileAccess.TryOpenFileReadOnly(File, False) Then
                    'clean up any opened tsds in tsdDocs
                    For Each tsd As KeyValuePair(Of S, TSD.TSDDocument) In tsdDocs
                        FileAccess.ClearCOMObject(tsd.Value)
                    Next
                    Return False
                End If

                Dim tsdDoc As New TSD.TSDDocument

                tsdDoc.openReadOnly(File)
                tsdDocs.Add(File, tsdDoc)
                If Not BuildingNames.Contains(tsdDoc.SimulationData.buildingPath) Then
                    BuildingNames.Add(tsdDoc.SimulationData.buildingPath)
                End If

            End If
        Next

        'Initialise variables
        ClearDataSources()
        ClearParameters()
        TypeField = reportEnums.ReportType.AnnualLoadsComparison

        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptAnnualLoadsComp.rdlc"

        AddDataSource("CYDAFEN_ReportGenerator_objAnnual")

        Dim firstDayVal As Integer = -1
        Dim lastDayVal As Integer = -1

        'Check if all the selected files share the same first and last day.
        For Each file As KeyValuePair(Of S, TSD.TSDDocument) In tsdDocs
            With file.Value
                ' -1 means not set yet. The first file sets the period, and any later file with a
                ' different first or last day aborts the report.
                If firstDayVal = -1 Then
                    firstDayVal = .SimulationData.firstDay
                ElseIf firstDayVal <> .SimulationData.firstDay Then
                    For Each doc As KeyValuePair(Of S, TSD.TSDDocument) In tsdDocs
                        If Not doc.Value Is reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(doc.Value)
                    Next
                    Throw (New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod")))
                End If
                If lastDayVal = -1 Then
                    lastDayVal = .SimulationData.lastDay
                ElseIf lastDayVal <> .SimulationData.lastDay Then
                    For Each doc As KeyValuePair(Of S, TSD.TSDDocument) In tsdDocs
                        If Not doc.Value Is reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(doc.Value)
                    Next
                    Throw (New Exception(RM.GetString("Error10_TSDFilesDifferentTimePeriod")))
                End If

                'Populate the Arrays of ZoneData with the selected 'Loads'
                Dim i As Integer = 1
                ' Zone indices start at 1, and the scan stops at the first Nothing.
                While Not (.SimulationData.GetBuildingData().GetZoneData(i) Is Nothing)
                    Dim zone As TSD.ZoneData = .SimulationData.GetBuildingData().GetZoneData(i)

                    ' VB's And evaluates both operands. The Contains check keeps a zone that
                    ' GetZoneData returns more than once from being added twice.
                    ' ZoneLoads(file.Key) needs the path in FilesList to match a model filepath
                    ' exactly, or it throws KeyNotFoundException.
                    If ZoneLoads(file.Key).ContainsKey(zone.zoneGUID) And Not (ZoneQuantities(file.Key).Contains(zone)) Then
                        ZoneLoads(file.Key).Item(zone.zoneGUID).FloorArea = zone.floorArea
                        ZoneQuantities(file.Key).Add(zone)
                    End If
                    i += 1
                End While
            End With
        Next

        'Retrieve the results for 'Loads' for the specified time period, for each of the zones specified

        For Each File As KeyValuePair(Of S, List(Of TSD.ZoneData)) In ZoneQuantities

            For day As Integer = firstDayVal To lastDayVal
                For Each Z As TSD.ZoneData In File.Value
                    ' This lookup cannot miss, because only zones whose GUID is in ZoneLoads were
                    ' added to ZoneQuantities above.
                    Dim ZL As ZoneAnnualLoads = ZoneLoads(File.Key).Item(Z.zoneGUID)
                    ZL.addToHeatingArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdHeating), day)
                    ZL.addToCoolingArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdCooling), day)
                    ZL.addToHumidityArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdHumidifying), day)
                    ZL.addToDehumidityArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdDehumidifying), day)
                    ZL.addToSolarArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdSolar), day)
                    ZL.addToLightingArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdLighting), day)
                    ZL.addToOccupancyArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdOccupancy), day)
                    ZL.addToEquipmentArray(Z.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdEquipment), day)
                Next
                ' Spreads 70 points across every file-day pair, from 15 to 85. The two 4-point
                ' loops below bring it to 93.
                progress += 1 / (ZoneQuantities.Count * (1 + lastDayVal - firstDayVal)) * (100 - 30)
                genThread.ReportProgress(progress)
            Next
        Next


        Dim ALList As New Collection

        'Calculates maximum and minimum values for the load results.
        ZoneNames.Sort(comparer)

        For Each building As KeyValuePair(Of S, Dictionary(Of S, ZoneAnnualLoads)) In ZoneLoads
            For Each Item As KeyValuePair(Of S, ZoneAnnualLoads) In building.Value
                With Item.Value
                    Dim datasource As New objAnnual

                    datasource.TsdFileName = .tsdFileName
                    datasource.TsdNo = .tsdNo

                    AnnualLoadsMod.ALSetInformation(datasource, Item.Value, firstDayVal, lastDayVal, objAnnual.LoadPeriod.Annual, ZoneNames)

                    ' A period that starts after day 1 or ends before day 365 is flagged as partial
                    ' data.
                    If (firstDayVal > 1) Or (lastDayVal < 365) Then
                        datasource.partialData = True
                    End If

                    ALList.Add(datasource)

                End With
            Next

            progress += 1 / ZoneLoads.Count * 4
            genThread.ReportProgress(progress)
        Next

        'Initialise the unit converter object used to insert both units into the dataset
        Dim theUnit As New TasConv.TasUnit
        'Initialise to 0 as we are only going to be using SIVal->DisplayVal, not the other way round
        theUnit.Init(0, TasConv.tscUnitType.tscEnergy)

        ' ALSetInformation left these values in SI. Each field is overwritten with its display
        ' value, so running this loop twice would convert twice.
        For Each objA As objAnnual In ALList

            theUnit.SetSIVal(objA.Heating)
            objA.Heating = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Cooling)
            objA.Cooling = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Humidify)
            objA.Humidify = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Dehumidify)
            objA.Dehumidify = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Solar)
            objA.Solar = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Lighting)
            objA.Lighting = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Occupancy)
            objA.Occupancy = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Equipment)
            objA.Equipment = theUnit.GetDisplayVal()

            theUnit.SetSIVal(objA.Internal)
            objA.Internal = theUnit.GetDisplayVal()

            AddDataSourceItem(1, objA)

            progress += 1 / ALList.Count * 4
            genThread.ReportProgress(progress)

        Next


        AddParameter("FilePath", filepath)
        ' "C:\out\report.pdf" gives "report.pdf". Both slash styles are treated as separators.
        AddParameter("FileName", filepath.Replace("\", "/").Split("/").Last)
        AddParameter("ReportName", RM.GetString("ALC_ReportName"))
        AddParameter("Building", RM.GetString("ALC_Building"))
        AddParameter("Heating", RM.GetString("ALC_Heating"))
        AddParameter("Cooling", RM.GetString("ALC_Cooling"))
        AddParameter("Humidify", RM.GetString("ALC_Humidify"))
        AddParameter("Dehumidify", RM.GetString("ALC_Dehumidify"))
        AddParameter("Solar", RM.GetString("ALC_Solar"))
        AddParameter("Lighting", RM.GetString("ALC_Lighting"))
        AddParameter("Occupancy", RM.GetString("ALC_Occupancy"))
        AddParameter("Equipment", RM.GetString("ALC_Equipment"))
        AddParameter("Internal", RM.GetString("ALC_Internal"))
        ' The unit string comes from the same converter, so the heading matches the converted
        ' values.
        AddParameter("Load", FmtStr("ALC_Load", theUnit.GetUnitString()))
        AddParameter("ZonebyZoneBreakdown", RM.GetString("ALC_ZonebyZoneBreakdown"))
        AddParameter("BuildingResults", RM.GetString("ALC_BuildingResults"))

        'clean up any opened tsds in tsdDocs
        For Each tsdDoc As KeyValuePair(Of S, TSD.TSDDocument) In tsdDocs
            ' The shared reportGlobals.tsdDoc is never released here, because it belongs to the
            ' module.
            If Not tsdDoc.Value Is reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc.Value)
        Next

        ' Generate the different XML files for each tsd selected based on the annual loads tree selections.
        For Each tsd As pnlTSDAnnualLoads.TSDItem In opts.model
            ' Writes one ALC.xml per model entry with that file's ticked zones, always with
            ' perUnitArea False.
            CreateXML(New ALXMLItem With {.perUnitArea = False, .ALZoneItemList = ZoneItems(tsd.filepath)},
            GetType(ALXMLItem), "ALXMLItem", tsd.filepath, "ALC.xml", ".tsd")
        Next

        ' Progress is set to 95 here instead of being added to.
        genThread.ReportProgress(95)

        Return True

    End Function

    ''' <summary>
    ''' The Percentile Loads report allows the user to select a 'Load' parameter (Heating, Cooling, Solar, Lighting, & Indoor Temperature) and a subset of zones from a list of zones 
    ''' for a single TSD file, and return the load at which the indicated load exceedance occurs at. Loads for each zone are sorted in descending order and thus allow for all 
    ''' loads at which the respective load exceedance occurs. The first load value selects the highest zone load value and the second lowest, i.e. the 8760 value of each zone. 
    ''' Please note that the ascending order load array is also selected in order to obtain the 83% [ (sum of all selected zone values) - (highest zone load) ] lowest zone load 
    ''' value. This value is ignored when the 'Include occupied hours only' parameter is not selected. For the results set analysed for the rest of the load exceedances, the 
    ''' algorithm utilises the Array class Sort method and method assumes that the data is entered in ascending order which results to the 100th percentile to be the minimum 
    ''' value.
    ''' </summary>
    Function CreatePercentileLoadsReport(ByVal FilePath As S)
        Dim totalProgress As Double = 5

        ' Initialise the report for use.
        ClearDataSources()
        ClearParameters()

        ' Collect the user entries from the option panel.
        Dim parameters = TryCast(args, pnlPercentileArgClass)
        ' args must be a pnlPercentileArgClass. Otherwise TryCast yields Nothing and this line
        ' throws NullReferenceException.
        Dim startDay As Integer = parameters.startDay
        Dim endDay As Integer = parameters.endDay
        ' Only the first model entry is analysed, and an empty model throws here.
        Dim selectedModel As pnlPercentileLoads.TSDItem = parameters.model.First()
        ' The index follows the parameter combo order: Heating, Cooling, Solar, Lighting, then
        ' temperature.
        Dim index As Integer = parameters.cbxParamSelectedIndex
        Dim onlyOccupiedHours As Boolean = parameters.analyseOccupiedHoursOnly
        Dim ZoneNames As New List(Of S)
        Dim comparer As New NaturalComparer
        Dim selectedZoneObjectList As New List(Of pnlPercentileLoads.ZoneItem)
        Dim thisLoadType As TSD.tsdZoneArray = Nothing

        ' Select which load type to use depending on user option. Load is either Heating/Cooling/Solar/Lighting/Dry Bulb Temperature (Internal)
        Select Case index
            Case 0
                thisLoadType = TSD.tsdZoneArray.tsdHeating
            Case 1
                thisLoadType = TSD.tsdZoneArray.tsdCooling
            Case 2
                thisLoadType = TSD.tsdZoneArray.tsdSolar
            Case 3
                thisLoadType = TSD.tsdZoneArray.tsdLighting
            Case 4
                thisLoadType = TSD.tsdZoneArray.tsdDryBulbTemperature
            Case Else
                ' Data sources and parameters have already been cleared, so the viewer is left
                ' empty.
                Return False
        End Select

        TypeField = reportEnums.ReportType.PercentileLoads

        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptPercentileLoads.rdlc"

        ' A document already open in reportGlobals is reused. Otherwise only the first entry of
        ' FilesList is opened.
        Dim tsdFile As TSD.TSDDocument = reportGlobals.tsdDoc
        If tsdFile Is Nothing Then
            'Only open the first selected file
            If Not FileAccess.TryOpenFileReadOnly(FilesList.First, False) Then Return False

            'Need to set to null so that when we re-open, the first object is still gc'ed. see VSTFD 154431
            tsdFile = Nothing
            'Try to open the file in a retry loop.
            'There is a bug that makes TSDDocument.Open fail with "Invalid Argument"
            '(probably on certain computers)
            'The only way around this is to retry the operation. 
            Retry.RetryAction(Sub() tsdFile = New TSD.TSDDocument, 5, 100)

            tsdFile.openReadOnly(FilesList.First())
        End If

        ' Loop through the selected model list and create a list of IDs for the zones selected.
        Dim ZoneIDs As New Dictionary(Of S, ZoneLoadsStoragePercentLoads)
        For Each iZone As pnlPercentileLoads.ZoneItem In selectedModel.zones.Values
            If iZone.export Then
                Dim newzone As New ZoneLoadsStoragePercentLoads(iZone.name, iZone.guid)
                ZoneIDs.Add(iZone.guid, newzone)
                ZoneNames.Add(iZone.name)
                selectedZoneObjectList.Add(iZone)
            End If
            ' Adds 5 points in total across all zones, ticked or not.
            totalProgress += 1 / selectedModel.zones.Count * 5
            genThread.ReportProgress(totalProgress)
        Next

        'Sort the zone names in natural order
        ZoneNames.Sort(comparer)

        ' Initialise a list of zones.
        Dim selectedZoneDataList As New List(Of TSD.ZoneData)

        ' Populate the zoneid list with zoneData objects...
        Dim iterZones As Integer = 1
        While Not tsdFile.SimulationData.GetBuildingData().GetZoneData(iterZones) Is Nothing
            Dim zone As TSD.ZoneData = tsdFile.SimulationData.GetBuildingData().GetZoneData(iterZones)

            'if the zone is in the list of IDs to be plotted then add it to the list.
            If ZoneIDs.ContainsKey(zone.zoneGUID) And Not selectedZoneDataList.Contains(zone) Then
                selectedZoneDataList.Add(zone)
            End If
            iterZones += 1
        End While

        ' Update Total Progress
        totalProgress += 5
        genThread.ReportProgress(totalProgress)


        'Populate the Arrays of ZoneData with the selected 'Loads'
        For day As Integer = startDay To endDay
            For Each zone As TSD.ZoneData In selectedZoneDataList
                Dim selectedZone As ZoneLoadsStoragePercentLoads = ZoneIDs(zone.zoneGUID)

                ' Occupancy is recorded for every selected zone and day, whatever load type is
                ' chosen.
                selectedZone.addToOccArray(zone.GetDailyZoneResult(day, TSD.tsdZoneArray.tsdOccupancy), day)

                selectedZone.addToLoadsArray(zone.GetDailyZoneResult(day, thisLoadType), day, onlyOccupiedHours)

            Next
            ' Adds 50 points across the day range. If startDay > endDay the loop never runs and
            ' the arrays stay unfilled.
            totalProgress += 1 / (endDay + 1 - startDay) * 50
            genThread.ReportProgress(totalProgress)
        Next

        If Not tsdFile Is reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdFile)

        ' Initialise a new collection for result compilation.
        Dim rptList As New Collection
        ' Add a new datasource.
        AddDataSource("CYDAFEN_ReportGenerator_objPercentileLoads")

        Dim availableHours As Integer = 0
        Dim maxIndex As Integer = 0

        ' Loop through ZoneIDs and create percentile data.
        For Each Item As KeyValuePair(Of S, ZoneLoadsStoragePercentLoads) In ZoneIDs
            With Item.Value
                ' This is read fresh for each zone. It sets how far below index 8760 the
                ' percentile indices may reach; with 0 every percentile reads index 8760.
                availableHours = .NumberOfNonZeroHours
                Dim loadsArray As Array = .annualLoadsResults

                ' Sorts ascending, so the largest loads end up at the highest indices. All the
                ' percentile reads below depend on this order.
                Array.Sort(loadsArray)

                ' Create a new percentile data entry
                Dim newEntry As New objPercentileLoads

                With newEntry

                    .Name = Item.Value.zoneName
                    .LoadType = thisLoadType
                    .AnalysedHours = availableHours
                    ' Position in the sorted name list. IndexOf returns the first match, so zones
                    ' with duplicate names share one position.
                    .ZoneNameOrder = ZoneNames.IndexOf(newEntry.Name)                   ' Needed to order the zone names
                    ' Array.Sort above puts the values in ascending order, so index 8760 holds the
                    ' largest value read. The array must hold at least 8761 entries, or this line
                    ' throws IndexOutOfRangeException.
                    .The100Percentile = loadsArray(8760)
                    ' Each percentile counts back from index 8760, so only the top availableHours
                    ' slots are used. For availableHours = 2000 at 90%, maxIndex = 1800 and the
                    ' index is 8760 - (2000 - 1800) = 8560. At 10% it is 8760 - 1800 = 6960.
                    maxIndex = CInt(0.9 * availableHours)
                    ' With availableHours = 8760, the index equals maxIndex, for example 7884 at
                    ' 90%. CInt rounds halves to even: 0.5 * 2001 = 1000.5 gives 1000.
                    .The90Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.8 * availableHours)
                    .The80Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.7 * availableHours)
                    .The70Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.6 * availableHours)
                    .The60Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.5 * availableHours)
                    .The50Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.4 * availableHours)
                    .The40Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.3 * availableHours)
                    .The30Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.2 * availableHours)
                    .The20Percentile = loadsArray(8760 - (availableHours - maxIndex))
                    maxIndex = CInt(0.1 * availableHours)
                    .The10Percentile = loadsArray(8760 - (availableHours - maxIndex))
                End With
                rptList.Add(newEntry)

                totalProgress += 1 / ZoneIDs.Count * 20
                genThread.ReportProgress(totalProgress)

            End With
        Next

        ' Initialise the unit measure to be used for result compilation.
        Dim measure As S = Nothing

        ' If the user selects the 'Temperature' parameter uses the vernet unit converter to create temp units.
        If thisLoadType = TSD.tsdZoneArray.tsdDryBulbTemperature Then
            ' Temperature uses the temperature unit and every other choice uses the load unit.
            ' Whichever unit is chosen also supplies the table heading through measure.
            Dim theUnit As New TasConv.TasUnit
            'Initialise to 0 as we are only going to be using SIVal->DisplayVal, not the other way round
            theUnit.Init(0, TasConv.tscUnitType.tscTemp)

            ' Run the temperatures over the vernet converter to create Temp units
            For Each dataItem As Object In rptList

                UnitConverterForPercentileLoads(dataItem, theUnit)

                AddDataSourceItem(1, dataItem)

                totalProgress += 1 / rptList.Count * 8
                genThread.ReportProgress(totalProgress)
            Next

            measure = theUnit.GetUnitString()
        Else
            Dim theUnit As New TasConv.TasUnit
            'Initialise to 0 as we are only going to be using SIVal->DisplayVal, not the other way round
            theUnit.Init(0, TasConv.tscUnitType.tscLoad)

            'If temp is not selected then load has to be selected.
            ' Run the loads over the vernet converter to create Load units

            For Each dataItem As Object In rptList

                UnitConverterForPercentileLoads(dataItem, theUnit)

                AddDataSourceItem(1, dataItem)

                totalProgress += 1 / rptList.Count * 8
                genThread.ReportProgress(totalProgress)

            Next

            measure = theUnit.GetUnitString()

        End If

        ' Get a string of relevant information for the user.
        Dim choice As S = Nothing
        If onlyOccupiedHours Then
            choice = RM.GetString("PercentL_OccHours")
        Else
            choice = RM.GetString("PercentL_AllHours")
        End If

        ' Enable all the parameters that will be fed to the display window as a report constants.
        AddParameter("FilePath", FilePath)
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)
        AddParameter("ReportName", RM.GetString("PercentL_ReportName"))
        AddParameter("ReportedLoad", RM.GetString("PercentL_ReportedLoad"))
        AddParameter("StartDay", RM.GetString("PercentL_StartDay"))
        AddParameter("EndDay", RM.GetString("PercentL_EndDay"))
        AddParameter("StartDayValue", startDay)
        AddParameter("EndDayValue", endDay)
        AddParameter("ZoneName", RM.GetString("PercentL_ZoneName"))
        AddParameter("PercentileTableHeading", FmtStr("PercentL_PercentileTableHeading", measure))
        AddParameter("AnaylsedHours", RM.GetString("PercentL_AnalysedHours"))
        AddParameter("ReportParameters", RM.GetString("PercentL_ReportParameters"))
        AddParameter("AnalysedHoursType", choice)
        AddParameter("Date", RM.GetString("PercentL_Date"))
        AddParameter("ResultsTable", RM.GetString("PercentL_ResultsTable"))
        AddParameter("TableFootnote", RM.GetString("PercentL_TableFootnote"))

        ' Create the XML file
        If Not CreateXML(New PercentileLoadsXMLItem() With {.PercentileLoadsArgs = TryCast(args, pnlPercentileArgClass),
                                                            .PercentileLoadsZoneItemList = selectedZoneObjectList},
                         GetType(PercentileLoadsXMLItem),
                         "PercentileLoadsXMLItem",
                         FilePath, "PCL.xml",
                         ".tsd") Then Return False

        totalProgress += 2
        genThread.ReportProgress(totalProgress)
        ' Complete

        Return True
    End Function

End Module
