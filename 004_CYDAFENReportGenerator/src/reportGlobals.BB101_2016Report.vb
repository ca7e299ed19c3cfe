' Builds a BB101 2016 report from a simulation results document and its building document. It
' reads the zone selection and output flags from the module-level args, then gathers daily results
' for each exported zone into per-zone storage objects. Pollutant and overheating figures are then
' produced from that storage by BB101Mod and TM52Mod, and the rows are added to three report data
' sources. The method then sets the labels and parameters, writes an XML record of the settings
' and releases the documents it owns. Progress goes to genThread as one running total, starting at
' 5.
Imports CYDAFEN.ReportGenerator.Data
Imports System.Xml.Serialization
Imports System.Windows.Forms

Partial Public Module reportGlobals

    ''' <summary>
    ''' Expected to hold a pnlBB101_2016ArgClass before CreateBB101_2016Report runs. TryCast turns
    ''' any other type into Nothing, and the first member access then throws NullReferenceException.
    ''' </summary>
    Public args As Object

    ''' <summary>
    ''' Returns False when the first results file cannot be opened or the XML record cannot be
    ''' written, and True otherwise. A building file with no weather year raises an exception
    ''' instead.
    ''' </summary>
    Private Function CreateBB101_2016Report(path As String) As Boolean

        Dim c As Boolean
        Dim ii As Double = 5.0 'increment this value for the progress bar.

        'clear any datasources and add the ones required to this report:
        reportGlobals.ClearDataSources()

        'Clear any parameters  added via previously runnning reports
        reportGlobals.ClearParameters()

        ' Only the first model item is read, so First() throws on an empty model.
        Dim ArgClass = TryCast(args, pnlBB101_2016ArgClass)

        Dim ModelItem As pnlBB101_2016.TSDItem = ArgClass.model.First()

        Dim lst As Dictionary(Of String, pnlBB101_2016.ZoneItem).ValueCollection = ModelItem.zones.Values

        Dim bldgcatIdx As Integer = ArgClass.buildingCatIndex
        Dim bldgcatStr As String = ArgClass.buildingCat

        Dim HideWeatherData As Boolean = Not ArgClass.outputWeatherData
        Dim HideCO2Data As Boolean = Not ArgClass.outputPollutantData
        Dim HideOverheatingData As Boolean = Not ArgClass.outputOverheatingData
        Dim OutputDayByDay As Boolean = ArgClass.dayByDayBreakdown

        Dim i_co2StartDay As Integer = 1
        Dim i_co2EndDay As Integer = 365

        ' TypeField is chosen by the day-by-day flag alone, regardless of which sections are
        ' hidden.
        If OutputDayByDay Then
            TypeField = reportEnums.ReportType.BB1012016DayByDay
        Else
            TypeField = reportEnums.ReportType.BB101_2016
        End If

        ' Hiding CO2 narrows the day loop to 121 through 273, which is 153 days. Temperature data
        ' is gathered in the same loop, so the overheating section then also sees only those days.
        If HideCO2Data Then
            i_co2StartDay = 121
            i_co2EndDay = 273
        End If

        'TSD and All MWM TSD data
        Dim tsdDocument As TSD.TSDDocument = tsdDoc

        ' A shared tsdDoc is reused as is. Otherwise the first entry of FilesList is checked for
        ' read access and a private document is opened, which must be released before the method
        ' returns.
        If tsdDocument Is Nothing Then
            If Not Controls.FileAccess.TryOpenFileReadOnly(FilesList.First(), False) Then
                Return False
            End If
            tsdDocument = Nothing
            ' Construction goes through Controls.Retry.RetryAction with the arguments 5 and 100
            ' rather than a bare New.
            Controls.Retry.RetryAction(Sub() tsdDocument = New TSD.TSDDocument(), 5, 100)
            tsdDocument.openReadOnly(FilesList.First())
        End If

        Dim TBDFilePath As String = tsdDocument.SimulationData.buildingPath

        'Open the TBD file to get access to the TBD.Space.GetValues() functions.
        Dim tbdDocument As TBD.TBDDocument = New TBD.TBDDocument()
        ' The building file path comes from the results document, so the two files are always
        ' paired by that reference rather than by FilesList.
        tbdDocument.openReadOnly(TBDFilePath)

        ' Both dictionaries are keyed by zone GUID. Dictionary.Add throws ArgumentException if two
        ' exported zones share a GUID.
        Dim DFESStorageConstructDict As Dictionary(Of String, DFESLoadsStorage) = New Dictionary(Of String, DFESLoadsStorage)
        Dim DFESObjDFESDict As Dictionary(Of String, ObjDFES) = New Dictionary(Of String, ObjDFES)

        Dim TM52TotalResults As Collection = New Collection()
        Dim MatchingZoneGUIDList As List(Of String) = New List(Of String)
        Dim MatchingZoneList As List(Of pnlBB101_2016.ZoneItem) = New List(Of pnlBB101_2016.ZoneItem)
        Dim MatchingZoneNameList As List(Of String) = New List(Of String)

        For Each MatchZone As pnlBB101_2016.ZoneItem In lst
            If MatchZone.export Then
                ' Each exported zone gets a DFESLoadsStorage seeded with this 0.1 value.
                Dim TemperatureBoundaryValue As Single = 0.1F

                Dim DFESStorageConstructor As DFESLoadsStorage = New DFESLoadsStorage(MatchZone.name, MatchZone.guid, TemperatureBoundaryValue)
                Dim DFESObjDFES As ObjDFES = New ObjDFES

                DFESObjDFES.ZoneName = MatchZone.name

                Dim temp_systemTypeBB101 As Integer = MatchZone.systemTypeInteger
                ' Integers outside 0 to 2 match no case, so systemType keeps whatever default the
                ' constructor set.
                Select Case (temp_systemTypeBB101)
                    Case 0
                        DFESStorageConstructor.systemType = BB101SystemType.NaturalVent
                    Case 1
                        DFESStorageConstructor.systemType = BB101SystemType.MechVent
                    Case 2
                        DFESStorageConstructor.systemType = BB101SystemType.Hybrid
                End Select

                ' A value above 5 leaves both spaceType and the display SpaceType unset. The
                ' display text comes from the resource manager, so it follows the current culture.
                Select Case (MatchZone.spaceTypeInteger)
                    Case 0
                        DFESStorageConstructor.spaceType = BB101SpaceType.TeachingSpaces
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_TeachingSpaces")
                    Case 1
                        DFESStorageConstructor.spaceType = BB101SpaceType.Offices
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_Offices")
                    Case 2
                        DFESStorageConstructor.spaceType = BB101SpaceType.SportsHall
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_SportsHall")
                    Case 3
                        DFESStorageConstructor.spaceType = BB101SpaceType.SportsHallUsedForExams
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_SportsHallUsedForExams")
                    Case 4
                        DFESStorageConstructor.spaceType = BB101SpaceType.AtriaAndCorridors
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_AtriaAndCorridors")
                    Case 5
                        DFESStorageConstructor.spaceType = BB101SpaceType.Other
                        DFESObjDFES.SpaceType = RM.GetString("BB101_2016_Other")
                End Select

                ' Each exported zone goes into both dictionaries and the three lists, so all five
                ' collections stay in step.
                DFESStorageConstructDict.Add(MatchZone.guid, DFESStorageConstructor)
                DFESObjDFESDict.Add(MatchZone.guid, DFESObjDFES)


                MatchingZoneGUIDList.Add(MatchZone.guid)
                MatchingZoneList.Add(MatchZone)
                MatchingZoneNameList.Add(MatchZone.name)
            End If
        Next
        ' After the zone loop, progress stands at 10.
        ii += 5.0
        genThread.ReportProgress(ii)

        'Sort the list of matching zone names:
        Dim MyComparer As NaturalComparer = New NaturalComparer()
        ' The sorted name list, not the dictionary order, is what both calculation routines
        ' receive.
        MatchingZoneNameList.Sort(MyComparer)


        'Process for BB101 2016 Overheating System.
        '---------------------------------------------

        'Need a list of zones in the actual TSD data to know 
        'which zones we need to cycle over and check for values. 
        Dim CompleteZoneList As List(Of TSD.ZoneData) = New List(Of TSD.ZoneData)

        ' Zone indices in the results document start at 1 and are scanned until GetZoneData
        ' returns Nothing. Only zones whose GUID was exported are kept, in the document's order.
        Dim z As Integer = 1
        While ((tsdDocument.SimulationData.GetBuildingData().GetZoneData(z)) IsNot Nothing)
            Dim thiszone As TSD.ZoneData = tsdDocument.SimulationData.GetBuildingData().GetZoneData(z)

            ' The Contains check stops a zone object from being added twice.
            If DFESStorageConstructDict.ContainsKey(thiszone.zoneGUID) = True And CompleteZoneList.Contains(thiszone) = False Then
                CompleteZoneList.Add(thiszone)
            End If

            z += 1
        End While

        Dim ProgBarProportion As Double

        ' Every kept zone is read for every day in the range. The result at index 14 always goes
        ' to calculateOccHours, and the other arrays are read only when their section is shown.
        For i As Integer = i_co2StartDay To i_co2EndDay
            For Each thiszone As TSD.ZoneData In CompleteZoneList
                Dim storage As DFESLoadsStorage = DFESStorageConstructDict(thiszone.zoneGUID)

                storage.calculateOccHours(thiszone.GetDailyZoneResult(i, 14), i)

                If HideCO2Data = False Then
                    storage.addToPollutantArray(thiszone.GetDailyZoneResult(i, 24), i)
                    storage.addToVentilationArray(thiszone.GetDailyZoneResult(i, 27), i)
                End If

                If HideOverheatingData = False Then
                    ' Results 1 and 2 go to the same method, and the third argument picks the
                    ' array that receives them.
                    storage.addToTemperatureArray(thiszone.GetDailyZoneResult(i, 1), i, TSD.tsdZoneArray.dryBulbTemp)
                    storage.addToTemperatureArray(thiszone.GetDailyZoneResult(i, 2), i, TSD.tsdZoneArray.MRTTemp)
                End If
                ' This only drops the local reference. The storage object stays in the dictionary
                ' for the later calculations.
                storage = Nothing
            Next

            ' The days share 30 progress points. Over a full year each day adds 30/365, about
            ' 0.082. Over the 153-day range each adds about 0.196, so either way the total reaches
            ' 40.
            ProgBarProportion = 1.0 / (i_co2EndDay - i_co2StartDay + 1) * 30.0
            ii += ProgBarProportion
            genThread.ReportProgress(ii)
        Next

        'Process for BB101 2016 Pollutant data.
        '---------------------------------------------
        AddDataSource("CYDAFEN_ReportGenerator_objBB1012016")

        Dim TasConverter = New TasConv.TasConverter()

        ' The building document's external pollutant value is the base that the category limit is
        ' added to.
        Dim TBDExternalPollutantDisplayVal As Single = tbdDocument.Building.GetGeneralDetails().externalPollutant

        Dim BB101LimitSIVal As Single = 0
        ' Category indices 0, 1 and 2 pass 550, 800 and 1350 through the converter. Any other
        ' index leaves the limit at 0, so the threshold equals the external value alone.
        Select Case (bldgcatIdx)
            Case 0
                BB101LimitSIVal = TasConverter.GetValueByValue(550, 211, 1, 0)
            Case 1
                BB101LimitSIVal = TasConverter.GetValueByValue(800, 211, 1, 0)
            Case 2
                BB101LimitSIVal = TasConverter.GetValueByValue(1350, 211, 1, 0)
        End Select

        Dim ExternalPlusLimitInDisplayValue As Single = TBDExternalPollutantDisplayVal + BB101LimitSIVal

        Dim UnitOfPolutantVolume As New TasConv.TasUnit()
        ' This unit object is used both for the calculation and for every unit label below, so its
        ' Init arguments govern how all pollutant figures are shown.
        UnitOfPolutantVolume.Init(0, 211)

        If HideCO2Data = False Then
            Dim DataSourceAnnual As Collection = New Collection()
            ' BB101Mod fills DataSourceAnnual from the zone storage, using the same day range and
            ' the external-plus-limit threshold.
            BB101Mod.CalculateBB101Pollutant(DFESStorageConstructDict, UnitOfPolutantVolume, i_co2StartDay, i_co2EndDay, ExternalPlusLimitInDisplayValue, ii, MatchingZoneNameList, OutputDayByDay, DataSourceAnnual, genThread)

            For Each itemannual As objBB101_2016 In DataSourceAnnual
                AddDataSourceItem(1, itemannual)

                ' The annual rows share 4 progress points. With 8 rows, each adds 0.5.
                ProgBarProportion = (1.0 / DataSourceAnnual.Count) * 4.0
                ii += ProgBarProportion
                genThread.ReportProgress(ii)
            Next
        Else
            ' When CO2 is hidden, a single increment of 24 divided by the zone count stands in for
            ' the section. With 3 zones that is 8. The zero check avoids dividing by zero when no
            ' zone was exported.
            If DFESStorageConstructDict.Count > 0 Then
                ProgBarProportion = (1.0 / DFESStorageConstructDict.Count) * 24
                ii += ProgBarProportion
            End If
            genThread.ReportProgress(ii)
        End If


        'Process for BB101 2016 Temperature / Overheating data:
        '---------------------------------------------

        AddDataSource("CYDAFEN_ReportGenerator_objDFESAdaptiveTemp")
        AddDataSource("CYDAFEN_ReportGenerator_ObjDFES")

        Dim weatherstring As String = Nothing

        Dim ThisWeatherYear As TBD.WeatherYear = tbdDocument.Building.GetWeatherYear()

        ' This exception would skip the normal cleanup at the end, so the building document, and
        ' the results document if opened here, are released before throwing.
        If ThisWeatherYear Is Nothing Then
            Controls.FileAccess.ClearCOMObject(tbdDocument)
            If tsdDocument IsNot tsdDoc Then Controls.FileAccess.ClearCOMObject(tsdDocument)
            Throw New Exception("The source TBD file does Not contain any weather.")
        End If

        ' The weather year name is only checked for this suffix. A mismatch does not stop the
        ' report, but it adds a marker to the displayed weather string.
        Dim bCorrectWeatherFile As Boolean = ThisWeatherYear.name.Contains("_DSY1_2020High50")


        If Not HideOverheatingData Then
            ' The upper bound of 364 gives 365 elements, indexed 0 to 364. The same array is
            ' handed to both TM52 calls, so anything the first writes into it reaches the second.
            Dim TM52Hours(364) As Single
            Dim WeatherData As Collection = New Collection
            ' 1 = TM52, 2 = BB101
            TM52Mod.calculateTM52WeatherData(tbdDocument, bldgcatIdx, bldgcatStr, TM52Hours, WeatherData, weatherstring, TM52Mod.OverheatingAnalysisType.BB101_2016)

            ' Weather rows are computed whenever overheating is shown, but they are only added to
            ' source 2 if weather output was requested.
            If Not HideWeatherData Then
                For Each item As Object In WeatherData
                    AddDataSourceItem(2, item)
                Next
            End If

            If DFESStorageConstructDict.Count > 0 Then
                ProgBarProportion = (1.0 / DFESStorageConstructDict.Count) * 5.0
                ii += ProgBarProportion
            End If
            genThread.ReportProgress(ii)

            TM52Mod.calculateTM52Results(DFESObjDFESDict, DFESStorageConstructDict, TM52Hours, ii, MatchingZoneNameList, 2, OutputDayByDay, TM52TotalResults, genThread)

            ' The annual report adds one ObjDFES per exported zone from the dictionary. The
            ' day-by-day report adds the collection built by calculateTM52Results instead, both to
            ' source 3.
            If OutputDayByDay = False Then
                For Each itemTM52 As ObjDFES In DFESObjDFESDict.Values
                    AddDataSourceItem(3, itemTM52)
                    ' Each row adds 4 divided by the count of kept zones, not by the number of
                    ' dictionary entries. The two counts differ when an exported zone is absent
                    ' from the results document.
                    ProgBarProportion = (1.0 / CompleteZoneList.Count) * 4.0
                    ii += ProgBarProportion
                    genThread.ReportProgress(ii)
                Next
            Else
                For Each itemTM52Total As ObjDFES In TM52TotalResults
                    AddDataSourceItem(3, itemTM52Total)
                    ProgBarProportion = (1.0 / TM52TotalResults.Count) * 4.0
                    ii += ProgBarProportion
                    genThread.ReportProgress(ii)
                Next
            End If
        Else
            ' When overheating is hidden, one step of 29 divided by the zone count is added,
            ' mirroring the CO2 branch.
            If DFESStorageConstructDict.Count > 0 Then
                ProgBarProportion = (1.0 / DFESStorageConstructDict.Count) * 29.0
                ii += ProgBarProportion
            End If
            genThread.ReportProgress(ii)
        End If

        AddParameter("SystemType", RM.GetString("BB101_2016_SystemType"))
        ' Split("(").First() keeps only the unit text before the first parenthesis. For example,
        ' "abc (x)" becomes "abc ".
        AddParameter("AbsCO2ConcLimit", FmtStr("BB101_2016_AbsCO2ConcLimit", UnitOfPolutantVolume.GetUnitString().Split("(").First()))
        AddParameter("WasAbsCO2ConcLimitExceeded", RM.GetString("BB101_2016_WasAbsCO2ConcLimitExceeded"))
        AddParameter("DailyAverageCO2Limit", FmtStr("BB101_2016_DailyAverageCO2Limit", UnitOfPolutantVolume.GetUnitString().Split("(").First()))
        AddParameter("PeakCO2Value", FmtStr("BB101_2016_PeakCO2Value", UnitOfPolutantVolume.GetUnitString().Split("(").First()))
        ' The hours label shows the category limit converted through the unit object and rounded
        ' to a whole number, followed by the unit text.
        AddParameter("NoOfHoursLevelAboveExt", FmtStr("BB101_2016_NoOfHoursLevelAboveExt", CStr(Math.Round(unitsConversion(UnitOfPolutantVolume, BB101LimitSIVal), 0)) + " " + UnitOfPolutantVolume.GetUnitString().Split("(").First()))

        AddParameter("Yes", RM.GetString("BB101_2016_Yes"))
        AddParameter("No", RM.GetString("BB101_2016_No"))
        AddParameter("ExtPollLabel", RM.GetString("BB101_2016_ExtPollLabel"))

        ' The external value is loaded into the unit object only after the labels above are built.
        ' That way the display value shown next is the external level alone, rounded to a whole
        ' number.
        UnitOfPolutantVolume.SetSIVal(TBDExternalPollutantDisplayVal)
        AddParameter("ExtPoll", Math.Round(UnitOfPolutantVolume.GetDisplayVal, 0).ToString + " (" + UnitOfPolutantVolume.GetUnitString().Split("(").First() + ")")

        AddParameter("CO2SectionHeader", RM.GetString("BB101_2016_CO2SectionHeader"))

        ' Day-by-day and annual layouts need different label sets, and only the annual layout gets
        ' the pass/fail and footnote texts.
        If OutputDayByDay = True Then
            AddParameter("OccupiedHoursCO", RM.GetString("BB101_2016_OccupiedHours"))
            AddParameter("DayDailyAverageCO2", FmtStr("BB101_2016_DayDailyAverageCO2", UnitOfPolutantVolume.GetUnitString().Split("(").First()))
        Else
            AddParameter("AnnualOccupiedHours", RM.GetString("BB101_2016_AnnualOccHours"))
            AddParameter("DailyAverageCO2", FmtStr("BB101_2016_DailyAverageCO2", UnitOfPolutantVolume.GetUnitString().Split("(").First()))
            AddParameter("Pass", RM.GetString("BB101_2016_Pass"))
            AddParameter("Fail", RM.GetString("BB101_2016_Fail"))
            AddParameter("PassFail", RM.GetString("BB101_2016_PassFail"))

            AddParameter("Variable", RM.GetString("BB101_2016_Variable"))
            AddParameter("FootnoteMessage", RM.GetString("BB101_2016_FootnoteMessage"))
            AddParameter("AverageLimitExceeded", RM.GetString("BB101_2016_AverageLimitExceeded"))
            AddParameter("MajorityOfHoursOverLimit", RM.GetString("BB101_2016_MajorityOfHoursOverLimit"))
        End If

        'Needed for the BB101 day by day temp/heating chart.
        AddParameter("Day", RM.GetString("Day"))
        AddParameter("theta_ed", RM.GetString("DFES_theta_ed"))
        AddParameter("theta_rm", RM.GetString("DFES_theta_rm"))
        AddParameter("theta_max", RM.GetString("DFES_theta_max"))
        AddParameter("theta_upp", RM.GetString("DFES_theta_upp"))
        AddParameter("TemperatureAxis", RM.GetString("Temperature_C"))
        ' weatherstring is Nothing when the overheating section is skipped, so the title then ends
        ' with just the prefix and a space.
        AddParameter("ChartTitle", RM.GetString("DFES_WeatherChartTitlePrefix") + " " + weatherstring)

        AddParameter("WeatherDataHeader", RM.GetString("BB101_2016_WeatherDataHeader"))
        AddParameter("OccupiedHours", RM.GetString("DFES_OccupiedHours"))
        AddParameter("MaxExceedableHours", RM.GetString("DFES_MaxExceedableHours"))
        AddParameter("HoursExceedance", RM.GetString("DFES_HoursExceedance"))
        AddParameter("WeightedExceedance", RM.GetString("DFES_WeightedExceedance"))
        AddParameter("UpperThresholdExceeded", RM.GetString("DFES_UpperThresholdExceeded"))
        AddParameter("Result", RM.GetString("DFES_Result"))
        AddParameter("SpaceType", RM.GetString("DFES_SpaceType"))
        '----------------------------------

        AddParameter("FilePath", FilePath)
        ' Backslashes are turned into slashes before taking the last segment, so "C:\a\b.tsd"
        ' gives "b.tsd".
        AddParameter("FileName", FilePath.Replace("\", "/").Split("/").Last)
        AddParameter("ReportName", RM.GetString("BB101_ReportName"))
        AddParameter("ZoneName", RM.GetString("BB101_2016_ZoneName"))
        AddParameter("BuildCatLabel", RM.GetString("BB101_2016_BuildCatLabel"))
        AddParameter("BuildingCat", bldgcatStr)
        AddParameter("ProjectDetailsTitle", RM.GetString("ProjectDetails"))
        AddParameter("DateLabel", RM.GetString("DateLabel"))
        AddParameter("TSDNameLabel", RM.GetString("SimulationResultsFile"))
        AddParameter("TBDNameLabel", RM.GetString("BuildingDesignerFile"))
        AddParameter("FileNameTBD", TBDFilePath.Replace("\", "/").Split("/").Last)

        ' The three hide flags go to the report as Boolean parameters, so its layout can suppress
        ' the matching sections.
        AddParameter("HideWeatherData", HideWeatherData)
        AddParameter("HideCO2Data", HideCO2Data)
        AddParameter("HideOverheatingData", HideOverheatingData)

        AddParameter("OverheatSectionHeader", RM.GetString("BB101_2016_OverheatSectionHeader"))

        ' The incorrect-weather marker is appended in brackets only when the weather year name
        ' lacks the expected suffix.
        If bCorrectWeatherFile = True Then
            AddParameter("WeatherDataString", weatherstring)
        Else
            AddParameter("WeatherDataString", weatherstring + " (" + RM.GetString("BB101_2016_IncorrectWeatherFile") + ")")
        End If

        If OutputDayByDay = True Then
            AddParameter("ResultsTitle", RM.GetString("BB101_2016_OverheatingDayByDayReportLabel"))
            AddParameter("CO2DayByDayReportLabel", RM.GetString("BB101_2016_CO2DayByDayReportLabel"))
            AddParameter("Total", RM.GetString("DFES_Total"))
            AddParameter("PeakOp", RM.GetString("DFES_PeakOp"))
        Else
            AddParameter("IncorrectZoneSetup", RM.GetString("BB101_2016_IncorrectZoneSetup"))
            AddParameter("SportsHallExamPeriodWarning", RM.GetString("BB101_2016_SportsHallExamPeriodWarning"))
        End If

        ' Create XML file.
        Dim xmlitem As New BB101_2016XMLItem() With {.BB101_2016Args = TryCast(args, pnlBB101_2016ArgClass),
                                                   .BB101_2016ZoneItemList = MatchingZoneList}

        ' If the XML can't be written, the documents are released and the function returns.
        If Not CreateXML(xmlitem, GetType(BB101_2016XMLItem), "BB101_2016XMLItem", FilePath, "BB101_2016.xml", ".tsd") Then
            Controls.FileAccess.ClearCOMObject(tbdDocument)
            If tsdDocument IsNot tsdDoc Then Controls.FileAccess.ClearCOMObject(tsdDocument)
            c = False
            Return c
        End If

        ' The XML step adds the last 2 progress points.
        ii += 2
        genThread.ReportProgress(ii)
        Controls.FileAccess.ClearCOMObject(tbdDocument)
        tbdDocument = Nothing
        ' The shared tsdDoc is left open for its owner. Only a document opened inside this method
        ' is released here.
        If tsdDocument IsNot tsdDoc Then Controls.FileAccess.ClearCOMObject(tsdDocument)
        tsdDocument = Nothing

        c = True
        Return c
    End Function

End Module
