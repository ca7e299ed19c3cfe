' Builds the data sources and parameters for four kinds of report: per-surface direct shading for
' opaque surfaces in a building model, air-side or plant-room system summaries, results charts,
' and an unmet-hours comparison between a proposed design and up to four baselines. Each report
' builder first clears the shared data sources and parameters and sets TypeField, and most also
' choose an embedded report definition. They then add row objects through AddDataSourceItem and
' labels through AddParameter. Temporary images and CSV files go in the system temp folder and are
' recorded in tempFileList. Progress is pushed to genThread in steps.
Imports CYDAFEN.Controls
Imports System.ComponentModel
Imports System.IO
Imports System.Collections.ObjectModel
Partial Public Module reportGlobals


    ''' <summary>
    ''' Returns False without adding any rows when args is not a pnlDirectShadingArgsClass.
    ''' Otherwise the value in hour is taken from the args' shadeDay. It is both passed to
    ''' GetShadeProportion and formatted into the report name.
    ''' </summary>
    Private Function CreateDirectShadingHoursReport(ByVal build As TBD.Building, ByVal path As String) As Boolean

        Dim progress As Double = 5
        Dim hour As Integer = 0
        Dim lst As New List(Of pnlDirectShading.ZoneItem)
        ClearDataSources()
        ClearParameters()
        TypeField = reportEnums.ReportType.DirectShading
        AddDataSource("CYDAFEN_ReportGenerator_objDirectShading")
        Dim tbdTag = TryCast(args, pnlDirectShadingArgsClass)
        Dim z As pnlDirectShading.TBDItem = Nothing
        If TypeOf tbdTag Is pnlDirectShadingArgsClass Then
            hour = tbdTag.shadeDay
            z = tbdTag.TBDModelItem
        Else
            Return False

        End If
        ' Only zones whose item is flagged export are reported. The keys are zone GUIDs handed to
        ' FindZone.
        Dim list = From kvp In z.zones Where kvp.Value.export Select kvp
        progress += 5
        ' Progress is now 10. The zone loop spreads a further 80 across the exported zones, and
        ' the final step brings it to 95.
        genThread.ReportProgress(progress)
        If TypeOf build Is TBD.Building Then
            For Each Item In list
                ' lst collects the exported zone items for the XML snapshot written at the end,
                ' whether or not a zone yields any surface rows.
                Dim zone = build.FindZone(Item.Key)
                lst.Add(Item.Value)
                Dim i = 0
                ' Surfaces are fetched by zero-based index until GetSurface returns Nothing, so a
                ' zone with no surfaces adds nothing.
                Do Until zone.GetSurface(i) Is Nothing
                    Dim zoneSurface = zone.GetSurface(i)
                    Dim buildingElement = zoneSurface.buildingElement
                    Dim Construction = buildingElement.GetConstruction()
                    If Not Construction Is Nothing Then
                        ' Only surfaces whose construction is opaque get rows. Surfaces with no
                        ' construction are skipped.
                        If Construction.type = TBD.ConstructionTypes.tcdOpaqueConstruction Then

                            Dim objDirectShading As New objDirectShading
                            ' The source array is read from index 1, so its element 0 is not
                            ' copied. Elements 1 to 24 fill Hours(0) to Hours(23).
                            Dim Hours As Array = build.GetShadeProportion(zone.number, zoneSurface.number, hour)
                            For m = 0 To 23
                                objDirectShading.Hours(m) = Hours(m + 1)
                            Next
                            ' External surfaces are reported under their own zone, with
                            ' orientation filled in.
                            If zoneSurface.type = TBD.SurfaceType.surfExternal Then
                                objDirectShading.ZoneName = zone.name
                                objDirectShading.ZoneNumber = zone.number
                                objDirectShading.SurfaceNumber = zoneSurface.number
                                objDirectShading.BuildingElementName = buildingElement.name
                                objDirectShading.SurfaceArea = zoneSurface.area
                                objDirectShading.MeanAltitude = zoneSurface.altitude
                                objDirectShading.Orientation = zoneSurface.orientation
                                AddDataSourceItem(1, objDirectShading)

                            ElseIf zoneSurface.type = TBD.SurfaceType.surfLinkExternal And zone.facadeLength = -1 Then
                                Dim lSurface = zoneSurface.linkSurface
                                Dim uZone = lSurface.zone
                                objDirectShading.ZoneName = uZone.name
                                objDirectShading.ZoneNumber = uZone.number
                                objDirectShading.SurfaceNumber = lSurface.number
                                objDirectShading.BuildingElementName = buildingElement.name
                                objDirectShading.SurfaceArea = lSurface.area
                                objDirectShading.MeanAltitude = lSurface.altitude
                                AddDataSourceItem(1, objDirectShading)

                            End If
                        End If
                    End If

                    i += 1

                Loop
                ' Each zone adds 80 / list.Count. For example, with 4 exported zones each one adds
                ' 20.
                progress += 1 / list.Count * 80
                genThread.ReportProgress(progress)
            Next
        End If
        Dim UnitA As TasConv.TasUnit = New TasConv.TasUnit
        Dim UnitM As TasConv.TasUnit = New TasConv.TasUnit
        ' The two unit objects only supply the unit strings that are inserted into the altitude
        ' and area column headings.
        UnitA.Init(0.0, 81)
        UnitM.Init(0.0, 12)
        Dim AreaUnitSt As String = UnitA.GetUnitString()
        Dim DistUnitSt As String = UnitM.GetUnitString()
        AddParameter("FilePath", path)
        ' Backslashes are turned into forward slashes and the last segment is kept, so
        ' "C:\jobs\a.tbd" becomes "a.tbd".
        AddParameter("FileName", path.Replace("\", "/").Split("/").Last)
        AddParameter("ReportName", FmtStr("DirectShading_ReportName", hour))
        AddParameter("ZoneName", RM.GetString("DirectShading_ZoneName"))
        AddParameter("Orientation", RM.GetString("DirectShading_Orientation"))
        AddParameter("SurfaceNo", RM.GetString("DirectShading_SurfaceNo"))
        AddParameter("MeanAltitude", FmtStr("DirectShading_MeanAltitude", DistUnitSt))
        AddParameter("Area", FmtStr("DirectShading_Area", AreaUnitSt))
        AddParameter("SolarAvailabilityRange", RM.GetString("DirectShading_SolarAvailabilityRange"))
        AddParameter("TotalHours", RM.GetString("DirectShading_TotalHours"))
        ' Writes a DirectShadingXMLItem built from the args and the exported zone items. The
        ' target location comes from the module's FilePath, with the "DS.xml" and ".tbd" names
        ' passed along.
        CreateXML(New DirectShadingXMLItem(tbdTag, lst), GetType(DirectShadingXMLItem), "DirectShadingXMLItem", FilePath, "DS.xml", ".tbd")
        progress += 5
        genThread.ReportProgress(progress)
        Return True

    End Function
    ''' <summary>
    ''' Advances a caller's zone counter and progress together. Each call adds 60 / noOfZones, so 3
    ''' zones add 20 each.
    ''' </summary>
    Public Sub MoveToNextZone(ByRef i As Integer, ByRef progress As Double, ByVal noOfZones As Integer)
        progress += 1 / noOfZones * 60
        genThread.ReportProgress(progress)
        i += 1
    End Sub

    ''' <summary>
    ''' When sys is True, it adds one objTPDSystem per system in every plant room, with air-side
    ''' component rows. Otherwise it adds one per plant room, with water-side component rows. Both
    ''' branches render a diagram bitmap into the temp folder first.
    ''' </summary>
    Private Function CreateSummaryReport(ByVal filepath As String, ByVal sys As Boolean) As Boolean
        Dim Progress As Double = 5
        tempFileList.Clear()
        ClearDataSources()
        ClearParameters()
        TypeField = reportEnums.ReportType.TPDAirSide
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptTPDAllSystems.rdlc"
        AddDataSource("CYDAFEN_ReportGenerator_objTPDComponentData")
        If sys = True Then
            AddParameter("Title", RM.GetString("TPDAS_AirSideTitle"))
            Dim SysCount As Integer = 0
            ' The systems are counted across all plant rooms before any work is done, so each
            ' system adds 90 / SysCount to progress.
            For i = 1 To tpdDoc.EnergyCentre.GetPlantRoomCount()
                Dim pr = tpdDoc.EnergyCentre.GetPlantRoom(i)
                SysCount += pr.GetSystemCount()
            Next
            For i = 1 To tpdDoc.EnergyCentre.GetPlantRoomCount
                Dim pr = tpdDoc.EnergyCentre.GetPlantRoom(i)
                For j = 1 To pr.GetSystemCount()
                    ' create and write system data to report
                    Dim tpdSystem = pr.GetSystem(j)
                    Dim sysname As String = tpdSystem.Name
                    ' Characters that are invalid in file names are stripped from the system name,
                    ' so it can name the temp bitmap file.
                    For Each Ch As Char In System.IO.Path.GetInvalidFileNameChars()
                        sysname = sysname.Replace(Ch, "")
                    Next

                    Dim bitmapFilePath As String = sysname + ".png"
                    bitmapFilePath = Path.GetTempPath() + "/" + bitmapFilePath
                    tempFileList.Add(bitmapFilePath, )
                    tpdSystem.GetBitmap(bitmapFilePath)
                    Dim bimg = New Bitmap(bitmapFilePath)
                    ' Bitmaps larger than 650 pixels on either side are scaled to fit a 650 by 650
                    ' box with the aspect ratio kept. For example, 1300 x 650 gives ratios 1 and
                    ' 0.5, so min 0.5 yields 650 x 325.
                    If (bimg.Width > 650 Or bimg.Height > 650) Then
                        Dim ratio1 = 650 / bimg.Height
                        Dim ratio2 = 650 / bimg.Width
                        Dim ratio = Math.Min(ratio1, ratio2)

                        Dim width As Integer = bimg.Width * ratio
                        Dim height As Integer = bimg.Height * ratio

                        Dim new_image = New Bitmap(width, height)
                        Dim canvas = System.Drawing.Graphics.FromImage(new_image)
                        canvas.DrawImage(bimg, 0, 0, new_image.Width + 1, new_image.Height + 1)
                        canvas.Dispose()
                        ' The resized copy is saved under the original name plus "_resized.bmp",
                        ' and that path is what objTPDSystem receives. Both files are recorded for
                        ' later cleanup.
                        bitmapFilePath += "_resized.bmp"
                        tempFileList.Add(bitmapFilePath, )
                        new_image.Save(bitmapFilePath)
                        new_image.Dispose()
                    End If
                    ' The original bitmap is disposed only after the resized copy has been drawn
                    ' from it.
                    bimg.Dispose()
                    Dim Obj = New objTPDSystem(tpdSystem, bitmapFilePath)
                    For k = 1 To tpdSystem.GetComponentCount()
                        Dim component = tpdSystem.GetComponent(k)
                        ' Component groups are expanded by one level. Each member becomes its own
                        ' row with the same parent system.
                        If TypeOf component Is TPD.ComponentGroup Then
                            Dim group As TPD.ComponentGroup = TryCast(component, TPD.ComponentGroup)
                            group.GetComponentCount()
                            For l = 1 To group.GetComponentCount()
                                Dim currentcomponent As TPD.SystemComponent = group.GetComponent(l)
                                Dim compItem As New objTPDComponentData
                                ' For a zone, its zone components are added as rows before the
                                ' zone's own row.
                                If TypeOf currentcomponent Is TPD.SystemZone Then setZoneComponents(currentcomponent, Obj)
                                compItem.parentObject = Obj
                                SetAirSideComponentPropertiesData(currentcomponent, compItem)
                                ' A row is added only when SetAirSideComponentPropertiesData has
                                ' set ComponentGUID.
                                If compItem.ComponentGUID IsNot Nothing Then AddDataSourceItem(1, compItem)
                            Next
                        Else
                            Dim compItem As New objTPDComponentData
                            compItem.parentObject = Obj
                            If TypeOf component Is TPD.SystemZone Then setZoneComponents(component, Obj)
                            SetAirSideComponentPropertiesData(component, compItem)
                            If compItem.ComponentGUID IsNot Nothing Then AddDataSourceItem(1, compItem)
                        End If

                    Next
                    ' Progress advances once per system, after all of that system's components.
                    Progress += 1 / SysCount * 90
                    genThread.ReportProgress(Progress)
                Next
            Next
        Else
            AddParameter("Title", RM.GetString("TPDAS_PlantRoomTitle"))

            Dim pLants As Integer = tpdDoc.EnergyCentre.GetPlantRoomCount
            For i = 1 To tpdDoc.EnergyCentre.GetPlantRoomCount
                Dim pl = tpdDoc.EnergyCentre.GetPlantRoom(i)
                Dim plName As String = pl.Name
                For Each Ch As Char In System.IO.Path.GetInvalidFileNameChars()
                    plName = plName.Replace(Ch, "")
                Next
                ' Colons are removed again after the invalid-character pass, before the plant room
                ' name is used as a file name.
                Dim bitmapFilePath As String = plName.Replace(":", "") + ".png"
                bitmapFilePath = Path.GetTempPath() + "/" + bitmapFilePath
                tempFileList.Add(bitmapFilePath, )
                pl.GetBitmap(bitmapFilePath)
                Dim bimg = New Bitmap(bitmapFilePath)
                If (bimg.Width > 650 Or bimg.Height > 650) Then
                    Dim ratio1 = 650 / bimg.Height
                    Dim ratio2 = 650 / bimg.Width
                    Dim ratio = Math.Min(ratio1, ratio2)

                    Dim width As Integer = bimg.Width * ratio
                    Dim height As Integer = bimg.Height * ratio

                    Dim new_image = New Bitmap(width, height)
                    Dim canvas = System.Drawing.Graphics.FromImage(new_image)
                    canvas.DrawImage(bimg, 0, 0, new_image.Width + 1, new_image.Height + 1)
                    canvas.Dispose()
                    bitmapFilePath += "_resized.bmp"
                    tempFileList.Add(bitmapFilePath, )
                    new_image.Save(bitmapFilePath)
                    new_image.Dispose()
                End If
                bimg.Dispose()
                ' The plant room index i is passed along with the room and its bitmap path.
                Dim Obj = New objTPDSystem(pl, bitmapFilePath, i)
                For j = 1 To pl.GetComponentCount()
                    Dim component As TPD.PlantComponent = pl.GetComponent(j)
                    ' Plant component groups are expanded by one level, the same way as air-side
                    ' groups.
                    If TypeOf component Is TPD.PlantComponentGroup Then
                        Dim PlantGroup As TPD.PlantComponentGroup = TryCast(component, TPD.PlantComponentGroup)
                        For k = 1 To PlantGroup.GetComponentCount()
                            Dim currentcomponent As TPD.PlantComponent = PlantGroup.GetComponent(k)
                            plantRoomComponentGetSection(Obj, currentcomponent)

                        Next
                    Else
                        plantRoomComponentGetSection(Obj, component)

                    End If

                Next
                ' Each plant room adds 90 divided by the plant room count.
                Progress += 1 / tpdDoc.EnergyCentre.GetPlantRoomCount * 90
                genThread.ReportProgress(Progress)

            Next
        End If
        AddParameter("FilePath", filepath)
        AddParameter("FileName", filepath.Replace("\", "/").Split("/").Last)
        AddParameter("Properties", RM.GetString("System_Properties"))
        AddParameter("AnnualResults", RM.GetString("System_AnnualResults"))
        AddParameter("Name", RM.GetString("System_Name"))
        AddParameter("Total", RM.GetString("System_Total"))
        AddParameter("ResultsSummary", RM.GetString("System_ResultsSummaryFor"))

        Return True
    End Function
    ''' <summary>
    ''' Adds water-side rows for one plant component under plantRoomSystem. A MultiChiller or
    ''' MultiBoiler becomes one row per unit, counted by its Multiplicity. Any other component
    ''' becomes one row, filled by SetWaterSideComponentPropertiesData.
    ''' </summary>
    Private Sub plantRoomComponentGetSection(ByRef plantRoomSystem As objTPDSystem, ByVal _currentComponent As TPD.PlantComponent)
        Dim compItem As New objTPDComponentData
        compItem.parentObject = plantRoomSystem
        SetWaterSideComponentPropertiesData(_currentComponent, compItem)

        If TypeOf _currentComponent Is TPD.MultiChiller _
                       Or TypeOf _currentComponent Is TPD.MultiBoiler Then
            Dim nObjs As Integer
            ' Multiplicity is read late-bound through CObj, because the member is reached without
            ' a typed cast.
            nObjs = CObj(_currentComponent).Multiplicity
            For l As Integer = 1 To nObjs
                Dim multiItem As New objTPDComponentData
                multiItem.parentObject = plantRoomSystem
                ' Each unit index l from 1 to Multiplicity is filled separately. For a
                ' multiplicity of 3 this adds up to three rows, each kept only if ComponentGUID
                ' was set.
                SetMultiComponents(_currentComponent, multiItem, l)
                If (multiItem.ComponentGUID IsNot Nothing) Then AddDataSourceItem(1, multiItem)
            Next
        Else
            ' The single row built above is added only for components that are not multi-units.
            If compItem.ComponentGUID IsNot Nothing Then AddDataSourceItem(1, compItem)

        End If
    End Sub
    ''' <summary>
    ''' Adds a row for each component attached to a system zone. Unlike the other builders, it
    ''' filters on Name being set rather than on ComponentGUID.
    ''' </summary>
    Private Sub setZoneComponents(ByVal SystemZone As TPD.SystemZone, ByVal _systemObject As objTPDSystem)
        For i = 1 To SystemZone.GetZoneComponentCount()
            Dim currentcomponent As TPD.SystemComponent = SystemZone.GetZoneComponent(i)
            Dim compItem As New objTPDComponentData
            compItem.parentObject = _systemObject
            SetAirSideComponentPropertiesData(currentcomponent, compItem)
            If Not compItem.Name Is Nothing Then AddDataSourceItem(1, compItem)
        Next
    End Sub
    ''' <summary>
    ''' Portrait or landscape in the options panel picks the report definition and the chart image
    ''' size in pixels. Chart rows are produced only when plant is Nothing. Otherwise the report
    ''' gets the data source and file parameters but no rows.
    ''' </summary>
    Private Function CreateResultReport(ByVal ec As TPD.EnergyCentre, ByVal plant As TPD.PlantRoom, ByVal filepath As String) As Boolean
        Dim progress As Double = 5
        Dim opts = CType(optionsPanel, pnlTPDResults)
        tempFileList.Clear()
        ClearDataSources()
        ClearParameters()
        Dim picHeight As Integer
        Dim picWidth As Integer
        If opts.radPortrait.Checked Then
            TypeField = reportEnums.ReportType.TPDResults
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptTPDResults.rdlc"
            picWidth = 1050
            picHeight = 625
        Else
            TypeField = reportEnums.ReportType.TPDResultsLscp
            ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptTPDResultsLscp.rdlc"
            picWidth = 1120
            picHeight = 720

        End If

        AddDataSource("CYDAFEN_ReportGenerator_objTPDResults")
        If plant Is Nothing Then
            ' Each exported chart node is rendered to image{i}.png, where i is the node's
            ' one-based position among all nodes. i is also the chart index passed to
            ' GetResultBitmap.
            For Each m As pnlTPDResults.ChartNode In opts.model.Nodes
                If m.Export Then
                    Dim i = opts.model.Nodes.IndexOf(m) + 1
                    Dim imageFile = Path.GetTempPath() + "/image" + (i).ToString() + ".png"
                    tempFileList.Add(imageFile, )
                    ec.GetResultBitmap(imageFile, picWidth, picHeight, i, m.TPDTime, 0)
                    Dim tpdResultsObj As New objTPDResults()
                    tpdResultsObj.ImagePath = imageFile
                    tpdResultsObj.Name = m.Text
                    AddDataSourceItem(1, tpdResultsObj)
                    ' The step is 90 / total node count but is added only for exported nodes. If
                    ' some nodes are not exported, progress ends below 95.
                    progress += 1 / opts.model.Nodes.Count * 90
                    genThread.ReportProgress(progress)
                End If
            Next


        End If
        AddParameter("FilePath", filepath)
        AddParameter("FileName", filepath.Replace("\", "/").Split("/").Last)
        Return True
    End Function
    ''' <summary>
    ''' Exports the current document's annual unmet hours and each comparison file's
    ''' peak-day-per-month unmet hours to tab-separated CSVs. It then totals heating and cooling for
    ''' the proposed design and reports the baseline with the largest combined total.
    ''' </summary>
    Private Function CreateNPOUnmetHoursReport(ByVal filepath As String) As Boolean
        Dim reportName As String = ""
        reportName = RM.GetString("NPOUH_UnmetHoursComparison")
        tempFileList.Clear()
        ClearDataSources()
        ClearParameters()
        TypeField = reportEnums.ReportType.NPOUnmetHours
        ReportViewer.LocalReport.ReportEmbeddedResource = "CYDAFEN.ReportGenerator.rptNPOUnmetHours.rdlc"
        Dim MoutFile As String = Path.GetTempPath() + "report_main.csv"
        ' The main CSV is added first, so it becomes entry 1 of tempFileList, which the table loop
        ' reads from index 1.
        tempFileList.Add(MoutFile, )
        tpdDoc.EnergyCentre.GetResultCSV(MoutFile, TPD.tpdGraphType.tpdGraphTypeUnmetHours, TPD.tpdResultsPeriod.tpdResultsPeriodAnnual, 0, 0)

        Dim tableNo = 1
        Dim comparisonNo = 1

        For Each filename As String In FilesList
            ' When launched from TasManager, the first file in FilesList is skipped and tableNo
            ' starts at 2. The comparison CSVs are then named report_comp2 onward.
            If ClientField = reportEnums.LaunchClient.TasManager And tableNo = 1 Then
                tableNo += 1
            Else
                Dim compFile As New TPD.TPDDoc
                compFile.OpenReadOnly(filename)
                ' The first four comparison files fill the Baseline0, Baseline90, Baseline180 and
                ' Baseline270 name parameters in order. Any further files get no name parameter.
                Select Case comparisonNo
                    Case 1
                        AddParameter("Baseline0", filename.Replace("\", "/").Split("/").Last)
                    Case 2
                        AddParameter("Baseline90", filename.Replace("\", "/").Split("/").Last)
                    Case 3
                        AddParameter("Baseline180", filename.Replace("\", "/").Split("/").Last)
                    Case 4
                        AddParameter("Baseline270", filename.Replace("\", "/").Split("/").Last)
                End Select

                Dim MoutFileN As String = Path.GetTempPath() + "report_comp" + tableNo.ToString() + ".csv"
                compFile.EnergyCentre.GetResultCSV(MoutFileN, TPD.tpdGraphType.tpdGraphTypeUnmetHours, TPD.tpdResultsPeriod.tpdPeakDayEachMonth, 0, 0)
                tempFileList.Add(MoutFileN, )
                ' The comparison document is released as a COM object once its CSV has been
                ' written.
                CYDAFEN.Controls.FileAccess.ClearCOMObject(compFile)
                compFile = Nothing
                tableNo += 1
                comparisonNo += 1
            End If


        Next filename
        AddDataSource("CYDAFEN_ReportGenerator_objTPDCompare")
        Dim allTables = New Collection(Of Collection(Of objTPDCompare))
        tableNo = 1
        ' Reads entries 1 to 5 of tempFileList. These are the proposed CSV and then the comparison
        ' CSVs in the order they were added, titled Proposed and then Baseline0 to Baseline270.
        Do
            Dim hfile As String = tempFileList(tableNo)
            Dim title As String = ""
            Select Case tableNo
                Case 1
                    title = RM.GetString("NPO_Proposed")
                Case 2
                    title = RM.GetString("NPO_Baseline0")
                Case 3
                    title = RM.GetString("NPO_Baseline90")
                Case 4
                    title = RM.GetString("NPO_Baseline180")
                Case 5
                    title = RM.GetString("NPO_Baseline270")
            End Select
            Dim table = New Collection(Of objTPDCompare)()
            Dim reader As StreamReader = File.OpenText(hfile)
            Dim allData = New Collection(Of String)()
            ' The first line of each CSV is skipped as a header.
            reader.ReadLine()
            While Not reader.EndOfStream

                allData.Add(reader.ReadLine())
            End While
            reader.Close()
            For Each j In allData
                ' Each remaining line is split on tabs. Column 1 is read as heating hours and
                ' column 2 as cooling hours, and column 0 is ignored.
                Dim k = j.Split(vbTab)
                Dim item As New objTPDCompare()
                item.Name = title
                item.Heating = k(1)
                item.Cooling = k(2)
                table.Add(item)

            Next j

            allTables.Add(table)
            tableNo += 1

        Loop While (tableNo <= 5)

        ' allTables is zero-based, so First() is the proposed table. Its rows are summed into a
        ' single Proposed row.
        Dim prop As Collection(Of objTPDCompare) = allTables.First()
        Dim proposed As New objTPDCompare()
        proposed.Name = RM.GetString("NPO_Proposed")
        For Each Item In prop
            proposed.Heating += Item.Heating
            proposed.Cooling += Item.Cooling
        Next
        AddDataSourceItem(1, proposed)
        Dim tempCooling As Double = 0
        Dim tempHeating As Double = 0
        Dim maxBase As New objTPDCompare()
        maxBase.Name = RM.GetString("NPO_BaselineMax")
        tableNo = 1
        ' Indexes 1 to 4 of the zero-based allTables are the four baseline tables, and the
        ' proposed table at 0 is skipped.
        Do
            Dim heating As Double = 0
            Dim cooling As Double = 0

            Dim col As Collection(Of objTPDCompare) = allTables(tableNo)
            For Each Item In col
                heating = heating + Item.Heating
                cooling = cooling + Item.Cooling
            Next
            ' A baseline replaces the current maximum only when its combined heating plus cooling
            ' is strictly greater. For example, totals 50, 80, 80 and 30 keep the first 80. If
            ' every total is 0, the max row stays at 0 and 0.
            If cooling + heating > tempCooling + tempHeating Then
                tempCooling = cooling
                tempHeating = heating
            End If
            tableNo += 1
        Loop While (tableNo <= 4)
        maxBase.Heating = tempHeating
        maxBase.Cooling = tempCooling
        AddDataSourceItem(1, maxBase)
        AddParameter("ReportName", reportName)
        AddParameter("FilePath", filepath)
        AddParameter("Proposed", filepath.Replace("\", "/").Split("/").Last)
        ' Project, engineer, company and client names come from fields on frm. The logo path is
        ' read through GetSetting under "NPOStudio\Details", defaulting to an empty string.
        AddParameter("BuildingName", frm.projnamefield)
        AddParameter("EngineerName", frm.engineernamefield)
        AddParameter("CompanyName", frm.companynamefield)
        AddParameter("ClientName", frm.clientnamefield)
        AddParameter("CompanyLogo", GetSetting("NPOStudio", "Details", "CompanyLogo", ""))
        ' The totals are passed as integers for the summary figures in the report.
        AddParameter("PropHeat", Integer.Parse(proposed.Heating))
        AddParameter("PropCool", Integer.Parse(proposed.Cooling))
        AddParameter("BaseHeat", Integer.Parse(maxBase.Heating))
        AddParameter("BaseCool", Integer.Parse(maxBase.Cooling))
        AddParameter("ReportProjectFiles", RM.GetString("NPOUH_ReportProjectFiles"))
        AddParameter("ReportProposed", RM.GetString("NPOUH_ReportProposed"))
        AddParameter("ReportBaseline0", RM.GetString("NPOUH_ReportBaseline0"))
        AddParameter("ReportBaseline90", RM.GetString("NPOUH_ReportBaseline90"))
        AddParameter("ReportBaseline180", RM.GetString("NPOUH_ReportBaseline180"))
        AddParameter("ReportBaseline270", RM.GetString("NPOUH_ReportBaseline270"))
        AddParameter("ReportHoursSummary", RM.GetString("NPOUH_ReportHoursSummary"))
        AddParameter("ReportHeating", RM.GetString("NPOUH_ReportHeating"))
        AddParameter("ReportCooling", RM.GetString("NPOUH_ReportCooling"))
        AddParameter("ReportTotal", RM.GetString("NPOUH_ReportTotal"))
        AddParameter("ReportBaselineMax", RM.GetString("NPOUH_ReportBaselineMax"))
        AddParameter("ReportDifference", RM.GetString("NPOUH_ReportDifference"))
        AddParameter("ReportNoHours", RM.GetString("NPOUH_ReportNoHours"))
        Return True
    End Function


End Module
