' Builds a settings panel for a frequency report over simulation result files. Populate reads each
' file, builds TSD, group and zone model objects with two trees (available zones and report
' zones), loads the building file's calendar day types and hourly schedules, and restores a saved
' XML configuration for the first file when one exists. Dragging between the trees flips each
' ZoneItem's export flag and moves its tree nodes, while the text filter swaps in flat filtered
' copies of both trees. Parameter, band and schedule controls write into public fields held in SI
' units, and IsValid checks them and commits startDay and endDay. Populate must run first because
' it fills the shared models and the schedule sentinel that later methods read.
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree

Public Class pnlTSDFrequency

    ''' <summary>
    ''' One TSDItem per result file read by Populate, in file order; the filter code walks this list
    ''' to rebuild its trees.
    ''' </summary>
    Public model As New List(Of TSDItem)
    ''' <summary>
    ''' iParam indexes cmbParameter in the order Populate adds items (0 air, 1 mean radiant, 2
    ''' resultant, 3 humidity, 4 and 5 exceedance, 6 pollutant). iFreq and iComp mirror cmbFreqType
    ''' and cmbCompType through their SelectedIndexChanged handlers.
    ''' </summary>
    Public iParam As Integer = 0, iFreq As Integer = 1, iComp As Integer = 0
    ''' <summary>
    ''' Temperature limits kept in SI values for parameters 0, 1, 2, 4 and 5. xTemp is only shown
    ''' and edited for parameters 4 and 5. The constructor may replace these defaults by unit
    ''' system.
    ''' </summary>
    Public startTemp As Double = 25, endTemp As Double = 28, bandTemp As Double = 1, xTemp As Double = 3
    ''' <summary>
    ''' Humidity limits used only while iParam is 3, shown as dimensionless values.
    ''' </summary>
    Public startHum As Double = 40, endHum As Double = 60, bandHum As Double = 5
    ''' <summary>
    ''' Pollutant limits in SI values used only while iParam is 6. Each parameter family keeps its
    ''' own fields, so switching parameter does not lose the other family's values.
    ''' </summary>
    Public startPoll As Double = 600, endPoll As Double = 850, bandPoll As Double = 50
    ''' <summary>
    ''' Simulation day range of the last file read by Populate; IsValid uses it as the hard bounds
    ''' for the user's day inputs.
    ''' </summary>
    Public tsdStartDay As Integer, tsdEndDay As Integer
    ''' <summary>
    ''' Day range committed by IsValid after it passes; Populate first seeds it from the simulation
    ''' range.
    ''' </summary>
    Public startDay As Integer = 1, endDay As Integer = 365
    ''' <summary>
    ''' Suffix for the next user-created schedule name; it only grows, so each click of btnAdd gets
    ''' a new number.
    ''' </summary>
    Dim newScheduleInt As Integer = 1
    ''' <summary>
    ''' zonesModel holds TSD, group and zone nodes for zones not exported; reportModel holds each
    ''' TSD's node2 with its exported zones directly beneath, with no group level.
    ''' </summary>
    Dim zonesModel As New TreeModel
    Dim reportModel As New TreeModel
    Dim dayTypeModel As New TreeModel
    ''' <summary>
    ''' Rebuilt by filterTreeView on each filter change; these hold fresh TreeItems over the same
    ''' model objects, so moves made while filtering still act on the real ZoneItems.
    ''' </summary>
    Dim filteredZonesModel As New TreeModel
    Dim filteredReportModel As New TreeModel
    ''' <summary>
    ''' Schedule currently loaded in the editor; btnApply and btnDel read it, and SelectSchedule
    ''' replaces it.
    ''' </summary>
    Dim selectedSched As ScheduleItem = Nothing
    ''' <summary>
    ''' Building file path taken from the last result file read, possibly replaced by the user in
    ''' Populate.
    ''' </summary>
    Public tbdPath As String


    ''' <summary>
    ''' Sets localized captions, then picks default limits based on the converter's unit systems.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblTSDZones.Text = RM.GetString("pnlTSDFrequency_lblTSDZones")
        Me.tcOptions.TabPages.Item(0).Name = RM.GetString("pnlTSDFrequency_tcOptions_Tab1")
        Me.tcOptions.TabPages.Item(1).Name = RM.GetString("pnlTSDFrequency_tcOptions_Tab2")
        Me.grpZones.Text = RM.GetString("pnlTSDFrequency_grpZones")
        Me.grpReportZones.Text = RM.GetString("pnlTSDFrequency_grpReportZones")
        Me.grpOptions.Text = RM.GetString("pnlTSDFrequency_grpOptions")
        Me.chkExternal.Text = RM.GetString("pnlTSDFrequency_chkExternal")
        Me.chkMonthly.Text = RM.GetString("pnlTSDFrequency_chkMonthly")
        Me.chkPeak.Text = RM.GetString("pnlTSDFrequency_chkPeak")
        Me.chkDiff.Text = RM.GetString("pnlTSDFrequency_chkDiff")
        Me.lblPar.Text = RM.GetString("pnlTSDFrequency_lblPar")
        Me.lblFreqType.Text = RM.GetString("pnlTSDFrequency_lblFreqType")
        Me.lblCompType.Text = RM.GetString("pnlTSDFrequency_lblCompType")
        Me.lblStart.Text = RM.GetString("pnlTSDFrequency_lblStart")
        Me.lblEnd.Text = RM.GetString("pnlTSDFrequency_lblEnd")
        Me.lblBand.Text = RM.GetString("pnlTSDFrequency_lblBand")
        Me.lblX.Text = RM.GetString("pnlTSDFrequency_lblX")
        Me.grpPeriod.Text = RM.GetString("pnlTSDFrequency_grpPeriod")
        Me.lblStartDay.Text = RM.GetString("pnlTSDFrequency_lblStartDay")
        Me.lblEndDay.Text = RM.GetString("pnlTSDFrequency_lblEndDay")
        Me.tvwDayTypes.Columns.Item(0).Header = RM.GetString("pnlTSDFrequency_tvwDayTypes_Col1")
        Me.tvwDayTypes.Columns.Item(1).Header = RM.GetString("pnlTSDFrequency_tvwDayTypes_Col2")
        Me.grpEdit.Text = RM.GetString("pnlTSDFrequency_grpEdit")
        Me.btnAdd.Text = RM.GetString("pnlTSDFrequency_btnAdd")
        Me.btnDel.Text = RM.GetString("pnlTSDFrequency_btnDel")
        Me.lblSchName.Text = RM.GetString("pnlTSDFrequency_lblSchName")
        Me.lblSchDesc.Text = RM.GetString("pnlTSDFrequency_lblSchDesc")
        Me.btnApply.Text = RM.GetString("pnlTSDFrequency_btnApply")
        Me.lvwSched.Columns.Item(0).Text = RM.GetString("pnlTSDFrequency_lvwSched_Col1")
        Me.lvwSched.Columns.Item(1).Text = RM.GetString("pnlTSDFrequency_lvwSched_Col2")
        Me.btnChange.Text = RM.GetString("pnlTSDFrequency_btnChange")
        Me.lblFilter.Text = RM.GetString("pnlTSDFrequency_lblFilter")
        ' The visible tab captions come from Text set here; the Name assignments above change only
        ' the control names.
        Me.tpZones.Text = RM.GetString("pnlTSDFrequency_tcOptions_Tab1")
        Me.tpSetup.Text = RM.GetString("pnlTSDFrequency_tcOptions_Tab2")

        ' All limit fields hold SI values, and only the chosen defaults differ between the two
        ' branches, so later code never converts them back.
        Dim converter As New TasConv.TasConverter                  'Get system+unit default values
        If converter.GetGeneralSystem = TasConv.WhichSystem.SI Then
            startTemp = 25
            endTemp = 28
            bandTemp = 1
            xTemp = 3
        Else
            startTemp = 25
            endTemp = 28.333333333333336
            bandTemp = 0.5555555555555556
            xTemp = 1.6666666666666667
        End If
        If converter.GetUnitSystem(TasConv.UnitType.typePollutantLevel) = TasConv.WhichSystem.SI Then
            startPoll = 600
            endPoll = 850
            bandPoll = 50
        Else
            ' For a non-SI pollutant system, the defaults are given as display values 400, 600 and
            ' 50 and converted to SI through a scratch unit object, so startPoll, endPoll and
            ' bandPoll still hold SI values.
            Dim temp As TasConv.TasUnit = New TasConv.TasUnit
            temp.Init(0, TasConv.UnitType.typePollutantLevel)
            temp.SetDisplayVal(400)
            startPoll = temp.GetSIVal
            temp.SetDisplayVal(600)
            endPoll = temp.GetSIVal
            temp.SetDisplayVal(50)
            bandPoll = temp.GetSIVal
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the user cancels, when the building file cannot be opened or when the
    ''' saved XML fails. Any exception in the outer block is shown by its message and also returns
    ''' False. An empty list gets the global file path appended, which changes the caller's list.
    ''' </summary>
    Public Function Populate(ByVal tsdfiles As List(Of String)) As Boolean
        Try
            Me.cmbParameter.Items.Clear()
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_AirTemp"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_MeanRadTemp"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_ResTemp"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_RH"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_ZoneAirTempExceed"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_ZoneResTempExceed"))
            Me.cmbParameter.Items.Add(RM.GetString("pnlTSDFrequency_Pollutant"))

            ' Setting SelectedIndex raises cmbParameter_SelectedIndexChanged, which fills
            ' cmbFreqType and reinitialises the value boxes for the current iParam.
            Me.cmbParameter.SelectedIndex = iParam

            Me.cmbCompType.Items.Clear()
            Me.cmbCompType.Items.Add(RM.GetString("pnlTSDFrequency_GreaterThanOrEqual"))
            Me.cmbCompType.Items.Add(RM.GetString("pnlTSDFrequency_GreaterThan"))

            Me.cmbCompType.SelectedIndex = iComp

            ' Only the models are cleared here; cmbSelectedSched is not cleared.
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()

            Dim tsdDoc As TSD.TSDDocument
            tsdDoc = reportGlobals.tsdDoc

            If tsdfiles.Count = 0 Then
                tsdfiles.Add(reportGlobals.FilePath)
            End If

            ' The first pass uses reportGlobals.tsdDoc when it is already open instead of opening
            ' tsdfile. tsdDoc is set to Nothing at the end of each pass, so every later file is
            ' opened through the retry helper and released after it is read.
            For Each tsdfile In (tsdfiles)
                If tsdDoc Is Nothing Then
                    tsdDoc = Nothing
                    Retry.RetryAction(Sub()
                                          tsdDoc = New TSD.TSDDocument
                                      End Sub, 5, 100)

                    ' A file that fails to open releases the COM object, then throws; the outer
                    ' Catch shows the formatted message and returns False.
                    If Not (tsdDoc.openReadOnly(tsdfile)) Then
                        FileAccess.ClearCOMObject(tsdDoc)
                        Throw New Exception(reportGlobals.FmtStr("TSDOpenError", tsdfile))
                    End If
                End If

                'load min,max start,end days
                tsdStartDay = tsdDoc.SimulationData.firstDay
                ' These are overwritten on each pass, so with several files the day bounds and
                ' building path come from the last one.
                tsdEndDay = tsdDoc.SimulationData.lastDay
                'get tbd path - all tsd files must be same building
                tbdPath = tsdDoc.SimulationData.buildingPath

                'create tsdItem, load zones into zone/group items
                Dim tsdEntry As New TSDItem
                ' The display name is the part after the last separator once forward slashes are
                ' normalised, for example "C:/runs/a.tsd" gives "a.tsd".
                tsdEntry.name = tsdfile.Replace("/", "\").Split("\"c).Last
                model.Add(tsdEntry)

                ' Zone data groups are numbered from 1, and the loop stops at the first index that
                ' returns Nothing.
                Dim iZoneDataGroup As Integer = 1
                Do Until tsdDoc.SimulationData.GetZoneDataGroup(iZoneDataGroup) Is Nothing
                    'create GroupItem (if doesn't already exist)
                    'assign zones to corresponding groups (if group is empty, put zone into a new, empty group)

                    Dim groupData As TSD.ZoneDataGroup = tsdDoc.SimulationData.GetZoneDataGroup(iZoneDataGroup)
                    Dim grpItem As GroupItem
                    ' Groups are keyed by name, so two groups with the same name in one file merge
                    ' into one GroupItem.
                    If tsdEntry.groups.ContainsKey(groupData.name) Then
                        grpItem = tsdEntry.groups.Item(groupData.name)
                    Else
                        grpItem = New GroupItem
                        grpItem.name = groupData.name
                        grpItem.tsd = tsdEntry
                        tsdEntry.groups.Add(groupData.name, grpItem)
                    End If

                    Dim iZoneData As Integer = 1
                    Do Until groupData.GetZoneData(iZoneData) Is Nothing
                        'create ZoneItem (if it doesn't already exist)
                        'assign ZoneItem to corresponding per TSD and Group
                        Dim zoneInfo As TSD.ZoneData = groupData.GetZoneData(iZoneData)
                        Dim zoneEntry As ZoneItem
                        ' Zones are keyed by GUID, so a zone listed in several groups gets a
                        ' single ZoneItem linked to each of those groups.
                        If tsdEntry.zones.ContainsKey(zoneInfo.zoneGUID) Then
                            zoneEntry = tsdEntry.zones.Item(zoneInfo.zoneGUID)
                        Else
                            zoneEntry = New ZoneItem
                            zoneEntry.name = zoneInfo.name
                            zoneEntry.guid = zoneInfo.zoneGUID
                            zoneEntry.tsd = tsdEntry
                            tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        End If

                        ' Both sides of the many-to-many link are kept: the zone knows its groups
                        ' so a drag can remove or restore its node under every group, and each
                        ' group keeps all its zones even while some sit in the report tree.
                        If zoneEntry.groups.ContainsKey(grpItem.name) = False Then
                            'assign corresponding groupItems to each zone in case zone belongs to multiple groups
                            zoneEntry.groups.Add(grpItem.name, grpItem)
                        End If

                        If grpItem.zones.ContainsKey(zoneEntry.guid) = False Then
                            'assign corresponding zones to each group (should include all group zones,
                            'so when report zone and panel zone are synced, individual zones can be removed from report group and returned to panel group)
                            grpItem.zones.Add(zoneEntry.guid, zoneEntry)
                        End If

                        iZoneData += 1
                    Loop
                    iZoneDataGroup += 1
                Loop

                'create group for zones whose data was not exported
                'create a zoneitem for each zone that does not belong to an export group
                Dim noGroup As New GroupItem
                ' Building zones never seen in any export group are gathered under this extra
                ' group, which is added only if it ends up with at least one zone.
                noGroup.name = RM.GetString("pnlTSDFrequency_NoZoneGroup")
                noGroup.tsd = tsdEntry

                Dim zoneIndex As Integer = 1
                Do Until tsdDoc.SimulationData.GetBuildingData.GetZoneData(zoneIndex) Is Nothing
                    Dim zoneInfo As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(zoneIndex)
                    Dim zoneEntry As ZoneItem = Nothing
                    If tsdEntry.zones.ContainsKey(zoneInfo.zoneGUID) = False Then
                        zoneEntry = New ZoneItem
                        zoneEntry.name = zoneInfo.name
                        zoneEntry.guid = zoneInfo.zoneGUID
                        zoneEntry.tsd = tsdEntry
                        tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        zoneEntry.groups.Add(noGroup.name, noGroup)
                        noGroup.zones.Add(zoneEntry.guid, zoneEntry)
                    End If

                    zoneIndex += 1
                Loop
                If noGroup.zones.Count > 0 Then tsdEntry.groups.Add(noGroup.name, noGroup)

                'close, go to next tsd file
                If tsdDoc IsNot reportGlobals.tsdDoc Then
                    FileAccess.ClearCOMObject(tsdDoc)
                End If
                tsdDoc = Nothing
            Next

            'populate starting/ending day
            startDay = tsdStartDay
            endDay = tsdEndDay
            txtStartDay.Text = startDay.ToString
            txtEndDay.Text = endDay.ToString

            'populate ZoneTree
            For Each tsdModel In model
                ' Each TSD gets two tree items: node for the zone tree and node2 for the report
                ' tree. node2 is added to reportModel only once a zone of that file is exported.
                Dim tN As New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                Dim tN2 As New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                tsdModel.node = tN
                tsdModel.node2 = tN2
                zonesModel.Nodes.Add(tN)

                For Each grp In tsdModel.groups.Values
                    Dim tN_grp As New TreeItem(grp.name, imgs.Images("zonegroup"), grp)
                    ' grp.node is how the drag and XML code later find a group's tree item to add
                    ' or remove zone children.
                    grp.node = tN_grp
                    tN.Nodes.Add(tN_grp)

                    For Each zone In grp.zones.Values
                        ' A zone in several groups gets one TreeItem under each group, all
                        ' pointing to the same ZoneItem.
                        Dim tN_zone As New TreeItem(zone.name, imgs.Images("zone"), zone)
                        tN_grp.Nodes.Add(tN_zone)
                    Next
                Next
            Next

            ' Yes rewrites the building path stored in the last result file through
            ' PromptFixTBDPath, No keeps the stored path for the open check below, and Cancel
            ' stops populating.
            If Not IO.File.Exists(tbdPath) Then
                Dim res As DialogResult = MessageBox.Show(String.Format("{0}{1}{2}",
                                                                      RM.GetString("pnlTSDFrequency_FixTBDPathBody"),
                                                                      vbCrLf & vbCrLf,
                                                                      tbdPath),
                                                          RM.GetString("pnlTSDFrequency_FixTBDPathTitle"),
                                                          MessageBoxButtons.YesNoCancel,
                                                          MessageBoxIcon.Question)

                If res = System.Windows.Forms.DialogResult.Yes Then
                    Me.tbdPath = PromptFixTBDPath(tsdfiles.Last)
                ElseIf res = System.Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
            End If

            'validate tbdpath
            If Not FileAccess.TryOpenFileReadOnly(Me.tbdPath, False) Then
                FileAccess.ClearCOMObject(tsdDoc)
                tsdDoc = Nothing
                Return False
            End If

            'load schedules from tbd, put in selected schedulebox
            reportGlobals.tbdDoc = Nothing
            ' The building document is reopened here just to read the calendar and schedules, and
            ' it is released once the schedule loop ends.
            Retry.RetryAction(Sub() reportGlobals.tbdDoc = New TBD.TBDDocument, 5, 100)
            reportGlobals.tbdDoc.openReadOnly(Me.tbdPath)
            nodAppliedSched.DropDownItems.Clear()
            ' This sentinel is always the first dropdown item. IsValid and btnDel get it back
            ' through DropDownItems.First, and a day type pointing at it means that day type is
            ' ignored.
            Dim empty As New ScheduleItem(RM.GetString("pnlTSDFrequency_IgnoreDayTypes"), True)
            empty.empty = True
            nodAppliedSched.DropDownItems.Add(empty)

            'populate days treeview with schedulebox blank sched and daytypes
            dayTypeModel.Nodes.Clear()
            ' Day types are numbered from 1 to GetDayTypeCount, and each starts on the ignore
            ' sentinel.
            With tbdDoc.Building.GetCalendar
                Dim dayTypeCt As Integer = .GetDayTypeCount
                For iDay As Integer = 1 To dayTypeCt
                    Dim dayTypeNode As New DayTypeItem
                    dayTypeNode.Text = .dayTypes(iDay).name
                    dayTypeNode.Schedule = empty
                    dayTypeModel.Nodes.Add(dayTypeNode)
                Next
            End With

            'populate edit schedule box
            'list all tbd schedules as imported and add to schedulebox
            Dim iSched As Integer = 0

            ' Schedules are fetched from index 0 until GetSchedule returns Nothing.
            Do Until tbdDoc.Building.GetSchedule(iSched) Is Nothing
                Dim sched As TBD.schedule = tbdDoc.Building.GetSchedule(iSched)
                ' Schedule names must be unique against cmbSelectedSched; a clash throws and the
                ' outer Catch ends Populate with the error.
                If checkScheduleName(sched.name) = False Then
                    Throw New Exception(FmtStr("pnlTSDFrequency_TBDScheduleNameError", sched.name))
                End If
                Dim newSched As New ScheduleItem(sched.name, True)
                newSched.desc = sched.description
                ' The source schedule's hours are read from 1 to 24 and stored from 0 to 23.
                For i As Integer = 1 To 24
                    newSched.values(i - 1) = sched.values(i)
                Next

                ' Building schedules are marked imported, so SelectSchedule makes them read-only
                ' and btnDel refuses them.
                cmbSelectedSched.Items.Add(newSched)
                nodAppliedSched.DropDownItems.Add(newSched)
                iSched += 1
            Loop

            FileAccess.ClearCOMObject(tbdDoc)
            tbdDoc = Nothing

            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            ' Problems with the saved configuration are caught here and reported with a separate
            ' message. The trees and schedules filled above stay in place, but Populate still
            ' returns False.
            Try
                'pull in xml config (only 1)
                Dim startPos As Integer = tsdfiles.First.Replace("/", "\").LastIndexOf("\")
                Dim xmlDirectory As String = tsdfiles.First.Replace("/", "\").Substring(0, startPos).Insert(startPos, "\Report XMLs")
                Dim xmlFile As String = tsdfiles.First.Replace("\", "/").Split("/"c).Last.Replace(".tsd", "Freq.xml") 'only reading file for one TSD
                If System.IO.File.Exists(xmlDirectory.Insert(xmlDirectory.Length, "\" + xmlFile)) Then
                    Dim freqXML As FreqXMLItem
                    Using reader As New System.IO.StreamReader(xmlDirectory.Insert(xmlDirectory.Length, "\" + xmlFile))
                        freqXML = CType((New System.Xml.Serialization.XmlSerializer(GetType(FreqXMLItem))).Deserialize(reader), FreqXMLItem)
                    End Using
                    ' Zones are matched by GUID alone, so every TSD zone with a saved GUID is
                    ' exported. A duplicate GUID, schedule name or day type in the XML makes Add
                    ' throw into the Catch below.
                    Dim xmlZones As New Dictionary(Of String, ZoneItem)             'Make dictionary for zones-->use lookups instead of loop
                    For Each trueZone In freqXML.FreqZoneItemList
                        xmlZones.Add(trueZone.guid, trueZone)
                    Next
                    Dim xmlSchedules As New Dictionary(Of String, ScheduleItem)
                    For Each sched In freqXML.ScheduleList
                        xmlSchedules.Add(sched.name, sched)
                    Next
                    Dim xmlScheduleDay As New Dictionary(Of String, String)
                    For Each day In freqXML.DayScheduleList
                        xmlScheduleDay.Add(day.DayType, day.Schedule)
                    Next

                    'Extracting data
                    chkExternal.Checked = freqXML.ExternalValuesOutput
                    chkMonthly.Checked = freqXML.OutputMonthlyValues
                    chkPeak.Checked = freqXML.PeakDataOutput
                    chkDiff.Checked = freqXML.AvgDiffOutput
                    ' Setting cmbParameter.SelectedIndex raises its handler, which sets iParam, so
                    ' the Select Case below follows the saved parameter. The handler also
                    ' reinitialises the value boxes, which the code below then overwrites.
                    cmbCompType.SelectedIndex = freqXML.ComparisonTypeInteger
                    cmbFreqType.SelectedIndex = freqXML.FreqTypeInteger
                    cmbParameter.SelectedIndex = freqXML.ParameterInteger
                    txtStartDay.Text = freqXML.StartDay
                    txtEndDay.Text = freqXML.EndDay
                    Dim tempTU As New TasConv.TasUnit
                    tempTU.Init(0, TasConv.UnitType.typeTemperature)
                    Dim tempTUBand As New TasConv.TasUnit
                    tempTUBand.Init(freqXML.Band, TasConv.UnitType.typeTemperatureRange)

                    ' The saved values are SI numbers. Temperatures are converted to display
                    ' values rounded to 2 places for the boxes, while the fields keep the SI
                    ' numbers. The band unit object is reused for XTemp after showing the band.
                    Select Case iParam
                        Case 0, 1, 2, 4, 5
                            tempTU.SetSIVal(freqXML.StartTempOrHum)
                            txtStart.Text = System.Math.Round(tempTU.GetDisplayVal, 2)
                            startTemp = freqXML.StartTempOrHum
                            tempTU.SetSIVal(freqXML.EndTempOrHum)
                            txtEnd.Text = System.Math.Round(tempTU.GetDisplayVal, 2)
                            endTemp = freqXML.EndTempOrHum
                            txtBand.Text = tempTUBand.GetDisplayVal
                            bandTemp = freqXML.Band
                            tempTUBand.SetSIVal(freqXML.XTemp)
                            txtX.Text = tempTUBand.GetDisplayVal
                            xTemp = freqXML.XTemp
                        Case 3
                            ' Humidity is shown and stored unconverted.
                            txtStart.Text = freqXML.StartTempOrHum
                            startHum = freqXML.StartTempOrHum
                            txtEnd.Text = freqXML.EndTempOrHum
                            endHum = freqXML.EndTempOrHum
                            txtBand.Text = freqXML.Band
                            bandHum = freqXML.Band
                        Case 6
                            Dim pollutionTU As New TasConv.TasUnit
                            ' Start goes in through Init and end and band through SetSIVal on the
                            ' same object, each rounded to 2 places for display.
                            pollutionTU.Init(freqXML.StartTempOrHum, TasConv.UnitType.typePollutantLevel)
                            txtStart.Text = System.Math.Round(pollutionTU.GetDisplayVal, 2)
                            startPoll = freqXML.StartTempOrHum
                            pollutionTU.SetSIVal(freqXML.EndTempOrHum)
                            txtEnd.Text = System.Math.Round(pollutionTU.GetDisplayVal, 2)
                            endPoll = freqXML.EndTempOrHum
                            pollutionTU.SetSIVal(freqXML.Band)
                            txtBand.Text = System.Math.Round(pollutionTU.GetDisplayVal, 2)
                            bandPoll = freqXML.Band
                    End Select
                    'create variables to hold extracted data for treeview population
                    Dim x As New List(Of ZoneItem)
                    ' Walks the zone tree just assigned to tvwZones. x prevents handling a zone
                    ' twice, because a zone in several groups appears as several leaves.
                    For Each node1 As TreeNodeAdv In tvwZones.AllNodes                   'for all nodes
                        If DirectCast(node1.Tag, TreeItem).ModelItem.Type = ModelItemType.Zone Then         'Only look at zone nodes (leaf nodes)
                            Dim tempModelItem As ZoneItem = DirectCast(DirectCast(node1.Tag, TreeItem).ModelItem, ZoneItem)                   'Get Model Item for zone nodes
                            If xmlZones.ContainsKey(tempModelItem.guid) And x.Contains(tempModelItem) = False Then
                                tempModelItem.export = True                                                                                   'Set export property to true
                                x.Add(tempModelItem)
                            End If
                        End If
                    Next
                    For Each item In x                                          'For all zones in exported list
                        For Each group In item.groups.Values
                            Dim groupTreeItem As TreeItem = group.node
                            ' The loop runs backwards because it removes a child while indexing.
                            ' Only the first node for this zone under each group is removed.
                            For i As Integer = groupTreeItem.Nodes.Count - 1 To 0 Step -1                       'For all group nodes
                                Dim childTreeItem As TreeItem = DirectCast(groupTreeItem.Nodes.Item(i), TreeItem)            'Get children (Models and their nodes)
                                If childTreeItem.ModelItem Is item Then             'If the item equals the actual zone --> move to report box
                                    groupTreeItem.Nodes.Remove(childTreeItem)       'Remove zone from the Zone Box
                                    Exit For
                                End If
                            Next
                            ' A group emptied by the move is detached from its TSD node. The
                            ' tvwZones drop handler re-adds it when a zone returns.
                            If groupTreeItem.Nodes.Count = 0 Then
                                groupTreeItem.Parent.Nodes.Remove(groupTreeItem)        'Remove Zone Box Groups with no children zones
                            End If
                        Next
                        Dim ztree As New TreeItem(item.name, imgs.Images("zone"), item)
                        item.tsd.node2.Nodes.Add(ztree)                                                                                     'Add zones to report box (under TSD Guids)
                        If reportModel.Nodes.Contains(item.tsd.node2) = False Then reportModel.Nodes.Add(item.tsd.node2)                    'If the tsd is not in the export tree, add it
                    Next

                    'Add schedules to treeview
                    For Each sched In xmlSchedules
                        If sched.Value.imported = True Then         'Are these items imported?--> yes
                            Dim alreadyContained As Boolean = False
                            For Each item In cmbSelectedSched.Items
                                If sched.Key = item.name Then alreadyContained = True : Exit For
                            Next
                            If alreadyContained Then Continue For           'If the tbd file has the same schedule already, do not put in freqxml value (resolve conflict)
                        End If
                        Dim tempSchedule As New ScheduleItem(sched.Key, False)   'imported=false
                        tempSchedule.desc = sched.Value.desc
                        tempSchedule.values = sched.Value.values
                        cmbSelectedSched.Items.Add(tempSchedule)
                        nodAppliedSched.DropDownItems.Add(tempSchedule)
                    Next
                    For Each dayEntry In xmlScheduleDay
                        ' Day types are matched by displayed name. A saved schedule name that
                        ' matches no loaded schedule falls back to the ignore sentinel.
                        For Each day In dayTypeModel.Nodes
                            Dim tempTreeItem As DayTypeItem = DirectCast(day, DayTypeItem)
                            If dayEntry.Key = tempTreeItem.Text Then
                                Dim matchedSched As ScheduleItem = empty
                                For Each item In cmbSelectedSched.Items
                                    Dim tSchedule As ScheduleItem = item
                                    If tSchedule.name = dayEntry.Value Then matchedSched = tSchedule : Exit For
                                Next
                                tempTreeItem.Schedule = matchedSched
                            End If
                        Next
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(reportGlobals.RM.GetString("Error_XMLTSD"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            tvwDayTypes.Model = dayTypeModel

            ' Level 1 nodes are the TSD nodes, so expanding them shows the groups without opening
            ' every zone list.
            For Each n As TreeNodeAdv In tvwZones.AllNodes
                If n.Level = 1 Then n.IsExpanded = True
            Next

            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing if the result file cannot be opened or the dialog is cancelled. Otherwise it
    ''' saves the chosen path into the result file and returns it.
    ''' </summary>
    Private Function PromptFixTBDPath(tsdPath As String) As String
        Dim tsdDoc As New TSD.TSDDocument
        If tsdDoc.openReadOnly(tsdPath) = False Then
            MessageBox.Show("Couldn't fix TBD path. File in use?")
            Return Nothing
        End If

        Dim ofd As New OpenFileDialog
        ofd.Filter = "Tas Building Simulator files (*.tbd) | *.tbd"
        If ofd.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
            Return Nothing
        End If

        tsdDoc.SimulationData.buildingPath = ofd.FileName
        tsdDoc.save()
        tsdDoc.close()
        ClearCOMObject(tsdDoc)
        Return ofd.FileName

    End Function

    ''' <summary>
    ''' Checks in order: at least one exported zone, day inputs, applied schedules, then the
    ''' estimated page count. Each failure shows a message, may reset the offending box, and returns
    ''' False. startDay and endDay change only once the day checks pass.
    ''' </summary>
    Public Function IsValid() As Boolean
        If reportModel.Nodes.Count = 0 Then
            MsgBox(reportGlobals.RM.GetString("STR_NoZones"))
            Return False
        End If
        Dim inputStartDay As Integer
        If Integer.TryParse(txtStartDay.Text, inputStartDay) = False Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDFrequency_InvalidInputStartDay"))
            txtStartDay.Text = tsdStartDay.ToString
            Return False
        End If
        Dim inputEndDay As Integer
        If Integer.TryParse(txtEndDay.Text, inputEndDay) = False Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDFrequency_InvalidInputEndDay"))
            txtEndDay.Text = tsdEndDay.ToString
            Return False
        End If
        If inputStartDay < tsdStartDay Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDFrequency_StartDayBeforeFirstSimDay"))
            txtStartDay.Text = tsdStartDay.ToString
            Return False
        End If
        If inputEndDay > tsdEndDay Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDFrequency_EndDayAfterLastSimDay"))
            txtEndDay.Text = tsdEndDay.ToString
            Return False
        End If
        ' The earlier checks already hold start >= tsdStartDay and end <= tsdEndDay. With bounds 1
        ' to 365, start 200 and end 100, both tests pass and the boxes are swapped to 100 and 200.
        ' Either way False is returned, so the user must confirm again.
        If inputEndDay < inputStartDay Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDFrequency_StartDayAfterEndDay"))
            Dim sDayI As String = txtStartDay.Text
            Dim eDayI As String = txtEndDay.Text
            If CInt(eDayI) >= tsdStartDay And CInt(sDayI) < tsdEndDay Then
                txtStartDay.Text = eDayI
                txtEndDay.Text = sDayI
            Else
                txtStartDay.Text = tsdStartDay
                txtEndDay.Text = tsdEndDay
            End If
            Return False
        End If
        startDay = inputStartDay
        endDay = inputEndDay

        'validate day schedules -- must have at least one schedule selected (other than 'none')
        Dim nullSched As ScheduleItem = nodAppliedSched.DropDownItems.First
        Dim appliedSchedules As New List(Of ScheduleItem)
        For Each d As DayTypeItem In dayTypeModel.Nodes
            If (d.Schedule IsNot nullSched) AndAlso (appliedSchedules.Contains(d.Schedule) = False) Then
                appliedSchedules.Add(d.Schedule)
            End If
        Next

        If appliedSchedules.Count = 0 Then
            MsgBox(RM.GetString("pnlTSDFrequency_NoSchedules"))
            Return False
        End If

        'each applied schedule must have at least one hour set
        For Each sched In appliedSchedules
            Dim selected As Boolean = False
            ' A schedule with no active hour in 0 to 23 would select no data, so it is rejected by
            ' name.
            For i As Integer = 0 To 23
                If sched.values(i) = True Then
                    selected = True
                    Exit For
                End If
            Next
            If selected = False Then
                MsgBox(FmtStr("pnlTSDFrequency_AppliedSchedule", sched.name))
                Return False
            End If
        Next

        '#Pages Validation Start
        Dim pagesNum As Integer = 0
        If chkDiff.Checked = True Then
            pagesNum = pagesNum + 1
        End If
        If chkPeak.Checked = True Then
            pagesNum = pagesNum + 3
        End If
        Select Case iParam
            Case 0, 1, 2, 4, 5 'For Parameters: Air Temp, mean rad temp, res temp,
                Select Case iFreq
                    Case 0 'frequency
                        pagesNum = pagesNum + (2 + Math.Floor((endTemp - startTemp) / bandTemp))
                    Case 1, 2 'cumulative frequency
                        pagesNum = pagesNum + (1 + Math.Floor((endTemp - startTemp) / bandTemp))
                End Select
            Case 3 'Rel Hum
                Select Case iFreq
                    Case 0 'frequency
                        pagesNum = pagesNum + (2 + Math.Floor((endHum - startHum) / bandHum))
                    Case 1, 2 'cumulative frequency
                        pagesNum = pagesNum + (1 + Math.Floor((endHum - startHum) / bandHum))
                End Select

            Case 6 'Pollutant
                Select Case iFreq
                    Case 0 'frequency
                        pagesNum = pagesNum + (2 + Math.Floor((endPoll - startPoll) / bandPoll))
                    Case 1, 2 'cumulative frequency
                        pagesNum = pagesNum + (1 + Math.Floor((endPoll - startPoll) / bandPoll))
                End Select
        End Select
        ' Above 50 pages is refused. From 21 to 50, OK forces spreadsheet output and disables the
        ' PDF and display options on frm, while Cancel fails. At 20 or fewer those options are
        ' enabled again.
        If pagesNum > 50 Then
            MessageBox.Show(reportGlobals.RM.GetString("Error6_MaxNumberParametersExceeded"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If
        If pagesNum > 20 Then
            If MessageBox.Show(reportGlobals.RM.GetString("Warning_ExcelOutputOnly"), reportGlobals.RM.GetString("Warning_Warning"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.OK Then
                frm.radPDF.Enabled = False
                frm.radDisplay.Enabled = False
                frm.btnPDF.Enabled = False
                frm.txtPDF.Enabled = False
                frm.radXLS.Checked = True
            Else
                Return False
            End If
        Else
            frm.radPDF.Enabled = True
            frm.radDisplay.Enabled = True
            frm.btnPDF.Enabled = True
            frm.txtPDF.Enabled = True
        End If
        '#Page Validation END
        Return True
    End Function

    ''' <summary>
    ''' Handles zones dropped back from the report tree. Selected TSD nodes contribute all their
    ''' zones, or only the listed children while the filter is active, and zone nodes contribute
    ''' themselves. Only zones with export set are moved.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragDrop
        Dim nodes As New List(Of ZoneItem)

        'Add all items to list
        For Each n As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim item As ModelItem = DirectCast(n.Tag, TreeItem).ModelItem

            Select Case item.Type
                Case ModelItemType.TSD
                    If txtFilter.Text = "" Then
                        Dim tsdItm As TSDItem = DirectCast(item, TSDItem)
                        For Each zitm In tsdItm.zones.Values
                            If nodes.Contains(zitm) = False Then nodes.Add(zitm)
                        Next
                    Else
                        For Each child As TreeNodeAdv In n.Children
                            Dim zitm As ZoneItem = DirectCast(DirectCast(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If nodes.Contains(zitm) = False Then nodes.Add(zitm)
                        Next
                    End If

                Case ModelItemType.Zone
                    Dim zitm As ZoneItem = DirectCast(item, ZoneItem)
                    If nodes.Contains(zitm) = False Then nodes.Add(zitm)
            End Select
        Next

        'Sync model items from list (based on selected item type)
        For Each item In nodes
            If item.export = True Then

                ' Each group node is re-attached to its TSD node if it was removed when emptied,
                ' then receives a new zone node, so the zone reappears under every group it
                ' belongs to.
                For Each group In item.groups.Values
                    Dim gN As TreeItem = group.node


                    If item.tsd.node.Nodes.Contains(gN) = False Then
                        item.tsd.node.Nodes.Add(gN)
                    End If

                    Dim zN As TreeItem = New TreeItem(item.name, imgs.Images("zone"), item)
                    gN.Nodes.Add(zN)
                Next

                Dim tsdN As TreeItem = Nothing
                For Each c As TreeItem In item.tsd.node2.Nodes
                    If c.ModelItem Is item Then
                        tsdN = c : Exit For
                    End If
                Next
                ' The zone's report node is found by model identity under node2, and node2 is
                ' dropped from reportModel once it has no zones left.
                item.tsd.node2.Nodes.Remove(tsdN)
                item.export = False

                If item.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(item.tsd.node2)
                    'remove tsd report parent1 if there are no longer any children
                End If
            End If
        Next

        ' While filtering, the trees show filtered copies, so they are rebuilt to show the move.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    Private Sub tvwZones_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragOver
        ' dragSource is set only for the duration of the other tree's drag, so only a drag from
        ' the report tree is accepted here.
        If dragSource Is tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' DoDragDropSelectedNodes blocks until the drop ends, so the source is known inside DragOver
    ''' and DragDrop and is cleared right after.
    ''' </summary>
    Dim dragSource As TreeViewAdv
    Private Sub tvwZones_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' Moves the selected zones into the report tree. A TSD node brings all its zones (or its
    ''' filtered children), a group node brings every zone of the group, and a zone node brings
    ''' itself. Zones already exported are skipped.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragDrop
        Dim nodes As New List(Of ZoneItem)

        'Add all items to list
        For Each n As TreeNodeAdv In tvwZones.SelectedNodes
            Dim item As ModelItem = DirectCast(n.Tag, TreeItem).ModelItem
            Select Case item.Type
                Case ModelItemType.TSD
                    If txtFilter.Text = "" Then
                        Dim tsdItm As TSDItem = CType(item, TSDItem)
                        For Each zitm In tsdItm.zones.Values
                            If nodes.Contains(zitm) = False Then nodes.Add(zitm)
                        Next
                    Else
                        For Each child As TreeNodeAdv In n.Children
                            Dim zitm As ZoneItem = DirectCast(DirectCast(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If nodes.Contains(zitm) = False Then nodes.Add(zitm)
                        Next
                    End If
                Case ModelItemType.Group
                    Dim gitm As GroupItem = CType(item, GroupItem)
                    For Each zitm In gitm.zones.Values
                        If nodes.Contains(zitm) = False Then nodes.Add(zitm)
                    Next
                Case ModelItemType.Zone
                    Dim zitm As ZoneItem = CType(item, ZoneItem)
                    If nodes.Contains(zitm) = False Then nodes.Add(zitm)
            End Select
        Next

        'Sync model items from list (based on selected item type)
        For Each item In nodes
            If item.export = False Then

                ' The zone's node is removed under each of its groups, searching backwards and
                ' stopping at the first match, and a group left empty is detached from its TSD
                ' node.
                For Each group In item.groups.Values
                    Dim gN As TreeItem = group.node
                    For i As Integer = gN.Nodes.Count - 1 To 0 Step -1
                        Dim zN As TreeItem = DirectCast(gN.Nodes.Item(i), TreeItem)
                        If zN.ModelItem Is item Then
                            gN.Nodes.Remove(zN)
                            Exit For
                        End If
                    Next
                    If gN.Nodes.Count = 0 Then
                        gN.Parent.Nodes.Remove(gN)
                    End If
                Next

                Dim zN2 As New TreeItem(item.name, imgs.Images("zone"), item)
                item.tsd.node2.Nodes.Add(zN2)
                item.export = True
                If reportModel.Nodes.Contains(item.tsd.node2) = False Then
                    reportModel.Nodes.Add(item.tsd.node2)
                End If
            End If
        Next

        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

        tvwReportZones.ExpandAll()
    End Sub

    Private Sub tvwReportZones_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwReportZones_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing

    End Sub

    Private Sub btnMulti_Click(sender As System.Object, e As System.EventArgs)
        For Each n As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim i As TreeItem = n.Tag
            If i.ModelItem.Type = ModelItemType.Zone Then
                Dim z As ZoneItem = i.ModelItem
            End If
        Next
        Me.tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' Stores the new SI value into the start field of the current parameter family. txtEnd,
    ''' txtBand and txtX do the same for their fields.
    ''' </summary>
    Private Sub txtStart_ValueUpdated(sender As System.Object, e As System.EventArgs) Handles txtStart.ValueUpdated
        Select Case iParam
            Case 0, 1, 2, 4, 5
                startTemp = CType(txtStart.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 3
                startHum = CType(txtStart.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 6
                startPoll = CType(txtStart.GetTasUnit, TasConv.ITasUnit).GetSIVal
        End Select
    End Sub

    Private Sub txtEnd_ValueUpdated(sender As System.Object, e As System.EventArgs) Handles txtEnd.ValueUpdated
        Select Case iParam
            Case 0, 1, 2, 4, 5
                endTemp = CType(txtEnd.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 3
                endHum = CType(txtEnd.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 6
                endPoll = CType(txtEnd.GetTasUnit, TasConv.ITasUnit).GetSIVal
        End Select
    End Sub

    ''' <summary>
    ''' Parameters 4 and 5 offer only two frequency types, so iFreq is clamped to 1. They also show
    ''' the X field and clear and disable the external option. Setting cmbFreqType.SelectedIndex
    ''' updates iFreq through its handler.
    ''' </summary>
    Private Sub cmbParameter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbParameter.SelectedIndexChanged
        iParam = cmbParameter.SelectedIndex
        Me.cmbFreqType.Items.Clear()
        Select Case iParam
            Case 0, 1, 2, 3, 6
                Me.cmbFreqType.Items.Add(RM.GetString("pnlTSDFrequency_FrequencyHours"))
                Me.cmbFreqType.Items.Add(RM.GetString("pnlTSDFrequency_CumulativeFrequencyHours"))
                Me.cmbFreqType.Items.Add(RM.GetString("pnlTSDFrequency_CumulativeFrequencyDays"))
                Me.cmbFreqType.SelectedIndex = iFreq
                Me.lblX.Visible = False
                Me.txtX.Visible = False
                Me.chkExternal.Enabled = True
            Case 4, 5
                Me.cmbFreqType.Items.Add(RM.GetString("pnlTSDFrequency_FrequencyHours"))
                Me.cmbFreqType.Items.Add(RM.GetString("pnlTSDFrequency_CumulativeFrequencyHours"))
                If Me.iFreq > 1 Then Me.iFreq = 1
                Me.cmbFreqType.SelectedIndex = iFreq
                Me.lblX.Visible = True
                Me.txtX.Visible = True
                Me.chkExternal.Checked = False
                Me.chkExternal.Enabled = False
        End Select 'comboBox Adapter

        ' Value boxes are reinitialised from the stored SI fields of the chosen family, so each
        ' family's last values come back when the user switches to it.
        Select Case iParam
            Case 0, 1, 2, 4, 5
                txtStart.Init(startTemp, TasConv.UnitType.typeTemperature)
                txtEnd.Init(endTemp, TasConv.UnitType.typeTemperature)
                txtBand.Init(bandTemp, TasConv.UnitType.typeTemperatureRange)
                txtX.Init(xTemp, TasConv.UnitType.typeTemperatureRange)
                lblStart.Text = RM.GetString("pnlTSDFrequency_lblStart")
                lblEnd.Text = RM.GetString("pnlTSDFrequency_lblEnd")
            Case 3
                txtStart.Init(startHum, TasConv.UnitType.typeDimensionless)
                txtEnd.Init(endHum, TasConv.UnitType.typeDimensionless)
                txtBand.Init(bandHum, TasConv.UnitType.typeDimensionless)
                lblStart.Text = RM.GetString("pnlTSDFrequency_lblStart_RH")
                lblEnd.Text = RM.GetString("pnlTSDFrequency_lblEnd_RH")
            Case 6
                ' The pollutant boxes are initialised with 0 and then given their text directly,
                ' as the display value rounded to 2 places followed by the unit string.
                ' txtBand_Leave splits off that unit suffix.
                txtStart.Init(0, TasConv.UnitType.typePollutantLevel)
                txtEnd.Init(0, TasConv.UnitType.typePollutantLevel)
                txtBand.Init(0, TasConv.UnitType.typePollutantLevel)
                Dim temp As TasConv.TasUnit = New TasConv.TasUnit
                temp.Init(startPoll, TasConv.UnitType.typePollutantLevel)
                txtStart.Text = System.Math.Round(temp.GetDisplayVal, 2).ToString + " " + temp.GetUnitString
                temp.SetSIVal(endPoll)
                txtEnd.Text = System.Math.Round(temp.GetDisplayVal, 2).ToString + " " + temp.GetUnitString
                temp.SetSIVal(bandPoll)
                txtBand.Text = System.Math.Round(temp.GetDisplayVal, 2).ToString + " " + temp.GetUnitString
                lblStart.Text = RM.GetString("pnlTSDFrequency_lblStart_Poll")
                lblEnd.Text = RM.GetString("pnlTSDFrequency_lblEnd_Poll")
        End Select 'textbox Adapter
    End Sub

    Private Sub cmbFreqType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbFreqType.SelectedIndexChanged
        iFreq = cmbFreqType.SelectedIndex
    End Sub

    Private Sub cmbCompType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCompType.SelectedIndexChanged
        iComp = cmbCompType.SelectedIndex
    End Sub

    ''' <summary>
    ''' New schedules start as not imported with every hour off. Their names are not checked against
    ''' existing ones. Selecting the new item loads it into the editor through SelectSchedule.
    ''' </summary>
    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        Dim sched As New ScheduleItem(RM.GetString("pnlTSDFrequency_NewSchedule") + " " + newScheduleInt.ToString, False)
        sched.desc = RM.GetString("pnlTSDFrequency_ScheduleDesc")
        cmbSelectedSched.Items.Add(sched)
        cmbSelectedSched.SelectedItem = sched
        nodAppliedSched.DropDownItems.Add(sched)
        newScheduleInt += 1
    End Sub

    Private Sub btnDel_Click(sender As System.Object, e As System.EventArgs) Handles btnDel.Click
        Dim nullSched As ScheduleItem = nodAppliedSched.DropDownItems.First
        ' Imported schedules are refused. A user schedule has its day types moved back to the
        ' sentinel before it leaves both lists, then the editor is reset and disabled.
        If selectedSched.imported Then
            MsgBox(RM.GetString("pnlTSDFrequency_CannotDeleteImportedSchedule"))
            Return
        End If

        For Each dt As Node In dayTypeModel.Nodes
            Dim day As DayTypeItem = dt
            If day.Schedule Is selectedSched Then day.Schedule = nullSched
        Next

        nodAppliedSched.DropDownItems.Remove(selectedSched)
        cmbSelectedSched.Items.Remove(selectedSched)
        selectedSched = Nothing
        cmbSelectedSched.SelectedText = ""
        txtSchName.Text = ""
        txtSchDesc.Text = ""
        lvwSched.Items.Clear()
        txtSchName.Enabled = False
        txtSchDesc.Enabled = False
        btnDel.Enabled = False
        btnApply.Enabled = False
        lvwSched.Enabled = False

        tvwDayTypes.Refresh()
    End Sub

    Private Sub cmbSelectedSched_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSelectedSched.SelectedIndexChanged
        SelectSchedule(cmbSelectedSched.SelectedItem)
    End Sub

    Private Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        Dim newName As String = txtSchName.Text
        ' The uniqueness check runs only on a rename, since an unchanged name would always match
        ' itself in the list.
        If selectedSched.name <> newName Then
            If checkScheduleName(newName) = False Then
                MessageBox.Show(FmtStr("pnlTSDFrequency_ScheduleNameError", newName), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        selectedSched.name = txtSchName.Text
        selectedSched.desc = txtSchDesc.Text

        ' The hour rows are read back from their "1" or "0" text, so toggles made in the list
        ' reach the schedule only when Apply is pressed.
        For i As Integer = 0 To 23
            Dim item As ListViewItem = lvwSched.Items(i)
            Dim val As Boolean = False
            If item.SubItems(1).Text = "1" Then
                val = True
            End If
            selectedSched.values(i) = val
        Next
        tvwDayTypes.Refresh()
        ' The combo is rebuilt from the dropdown list, leaving out the sentinel, so a renamed
        ' schedule is redrawn with its new name. Reselecting it reloads the editor.
        cmbSelectedSched.Items.Clear()
        For Each sched As ScheduleItem In nodAppliedSched.DropDownItems
            If sched.empty = False Then cmbSelectedSched.Items.Add(sched)
        Next
        cmbSelectedSched.SelectedItem = selectedSched
    End Sub

    Private Sub lvwSched_DoubleClick(sender As Object, e As System.EventArgs) Handles lvwSched.DoubleClick
        ChangeScheduleValue()
    End Sub

    Private Sub lvwSched_KeyUp(sender As Object, e As KeyEventArgs) Handles lvwSched.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            ChangeScheduleValue()
        End If
    End Sub

    ''' <summary>
    ''' Imported schedules are shown read-only. Each of the 24 rows gets an hour label such as "0 -
    ''' 1" and a second column of "1" or "0" from the default Val property.
    ''' </summary>
    Private Sub SelectSchedule(ByVal sch As ScheduleItem)
        selectedSched = sch
        lvwSched.Items.Clear()
        If selectedSched.imported Then
            txtSchName.Enabled = False
            txtSchDesc.Enabled = False
            btnApply.Enabled = False
            btnDel.Enabled = False
            lvwSched.Enabled = False
            btnChange.Enabled = False
        Else
            txtSchName.Enabled = True
            txtSchDesc.Enabled = True
            btnApply.Enabled = True
            btnDel.Enabled = True
            lvwSched.Enabled = True
            btnChange.Enabled = True
        End If
        txtSchName.Text = selectedSched.name
        txtSchDesc.Text = selectedSched.desc
        For i As Integer = 0 To 23
            Dim min As String = i.ToString + " - " + (i + 1).ToString
            lvwSched.Items.Add(min).SubItems.Add(CStr(selectedSched(i)))
        Next
    End Sub

    ''' <summary>
    ''' Flips each selected row between "1" and "0" in the list only; btnApply writes the values to
    ''' the schedule.
    ''' </summary>
    Private Sub ChangeScheduleValue()
        If selectedSched IsNot Nothing Then
            If lvwSched.SelectedItems.Count > 0 Then
                For Each item As ListViewItem In lvwSched.SelectedItems
                    If item.SubItems(1).Text = "1" Then
                        item.SubItems(1).Text = "0"
                    Else
                        item.SubItems(1).Text = "1"
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps each day type's displayed name to its schedule, with the sentinel for ignored day
    ''' types. Two day types with the same name would make Add throw.
    ''' </summary>
    Public Function GetDayTypeScheds() As Dictionary(Of String, ScheduleItem)
        Dim dict As New Dictionary(Of String, ScheduleItem)
        For Each dt As Node In dayTypeModel.Nodes
            Dim day As DayTypeItem = dt
            dict.Add(day.Text, day.Schedule)
        Next
        Return dict
    End Function

    Private Sub txtBand_ValueUpdated(sender As System.Object, e As System.EventArgs) Handles txtBand.ValueUpdated
        Select Case iParam
            Case 0, 1, 2, 4, 5
                bandTemp = CType(txtBand.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 3
                bandHum = CType(txtBand.GetTasUnit, TasConv.ITasUnit).GetSIVal
            Case 6
                bandPoll = CType(txtBand.GetTasUnit, TasConv.ITasUnit).GetSIVal
        End Select
    End Sub

    Private Sub txtX_ValueUpdated(sender As System.Object, e As System.EventArgs) Handles txtX.ValueUpdated
        xTemp = CType(txtX.GetTasUnit, TasConv.ITasUnit).GetSIVal
    End Sub

    Private Sub btnChange_Click(sender As System.Object, e As System.EventArgs) Handles btnChange.Click
        ChangeScheduleValue()
    End Sub

    ''' <summary>
    ''' An empty filter restores the full models and their expansion state; any other text shows
    ''' filtered copies.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFilter.TextChanged
        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each n As TreeNodeAdv In tvwZones.AllNodes
                If n.Level = 1 Then n.IsExpanded = True
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    ''' <summary>
    ''' Regex.Escape makes the text a literal, case-insensitive substring match. For example "off"
    ''' matches "Office 2". Matching zones from every TSD are returned, exported or not.
    ''' </summary>
    Public Function filterUsingString(ByVal str As String) As Collection
        Dim pattern As String = str
        Dim foundZoneNodes As New Collection
        For Each t As TSDItem In model
            For Each z As ZoneItem In t.zones.Values
                Dim reg As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(pattern), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If reg.IsMatch(z.name) Then
                    foundZoneNodes.Add(z)
                End If
            Next
        Next
        Return foundZoneNodes
    End Function

    ''' <summary>
    ''' Builds flat trees of TSD and matching zones, with exported zones on the report side and the
    ''' rest on the zone side. Every TSD gets a node on both sides even when nothing matches. A
    ''' side's model is swapped only if its full model has nodes.
    ''' </summary>
    Public Sub filterTreeView(ByVal foundZoneNodes As Collection)

        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        For Each t As TSDItem In model
            Dim tsdNode As New TreeItem(t.name, imgs.Images("TSDDoc"), t)
            Dim tsdNode2 As New TreeItem(t.name, imgs.Images("TSDDoc"), t)
            For Each zn As ZoneItem In foundZoneNodes
                Dim zoneNode As New TreeItem(zn.name, imgs.Images("Zone"), zn)
                If zn.tsd Is t Then
                    If zn.export Then
                        tsdNode2.Nodes.Add(zoneNode)
                    Else
                        tsdNode.Nodes.Add(zoneNode)
                    End If
                End If
            Next
            filteredReportModel.Nodes.Add(tsdNode2)
            filteredZonesModel.Nodes.Add(tsdNode)
        Next
        If zonesModel.Nodes.Count > 0 Then tvwZones.Model = Me.filteredZonesModel
        If reportModel.Nodes.Count > 0 Then tvwReportZones.Model = Me.filteredReportModel
        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()

    End Sub

    ''' <summary>
    ''' Returns True when no schedule in cmbSelectedSched has this exact, case-sensitive name. The
    ''' sentinel is not in this combo, so its name is never checked.
    ''' </summary>
    Public Function checkScheduleName(ByVal name As String) As Boolean
        For Each item As ScheduleItem In cmbSelectedSched.Items
            If item.name = name Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub txtBand_Leave(sender As Object, e As EventArgs) Handles txtBand.Leave

        ' Only the number before the first space is read, because pollutant boxes carry a unit
        ' suffix. A zero band would divide by zero in the page estimate, so it is reset to 1.
        If CDbl(Me.txtBand.Text.Split(" ")(0)) = 0 Then
            MessageBox.Show(reportGlobals.RM.GetString("pnlTSDFrequency_ZeroBandError"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtBand.Text = 1.ToString
        End If


    End Sub

    ''' <summary>
    ''' Day type node shown in tvwDayTypes, holding the schedule applied to that day type, or the
    ''' sentinel when ignored.
    ''' </summary>
    Public Class DayTypeItem : Inherits Node
        Private sched As ScheduleItem
        Public Property Schedule() As ScheduleItem
            Get
                Return sched
            End Get
            Set(ByVal value As ScheduleItem)
                sched = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Serializable hourly on/off schedule, where values(0) to values(23) are the 24 hours.
    ''' </summary>
    Public Class ScheduleItem
        ''' <summary>
        ''' Marks the ignore sentinel. It is not serialized, and btnApply uses it to keep the
        ''' sentinel out of cmbSelectedSched.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> Public empty As Boolean = False

        <Xml.Serialization.XmlElement("Name")> Public name As String
        <Xml.Serialization.XmlElement("Description")> Public desc As String
        <Xml.Serialization.XmlElement("Imported")> Public imported As Boolean
        <Xml.Serialization.XmlArray("Schedule")> Public values(23) As Boolean

        Public Sub New(ByVal _name As String, ByVal _imported As Boolean)
            name = _name
            imported = _imported
        End Sub
        Public Sub New()    'required for serialization
        End Sub
        Public Overrides Function ToString() As String
            Return name
        End Function
        ''' <summary>
        ''' Default property, so sched(i) gives 1 or 0 for hour i; SelectSchedule turns it into the
        ''' list text.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Default Public ReadOnly Property Val(ByVal idx As Integer) As Integer
            Get
                If values(idx) = True Then
                    Return 1
                End If
                Return 0
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Tree node carrying a back reference to its model object. The drag, filter and XML code cast
    ''' a node's Tag to TreeItem to reach it.
    ''' </summary>
    Public Class TreeItem : Inherits Node
        Public ModelItem As ModelItem
        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            Me.Text = name
            Me.Image = img
            Me.ModelItem = item
        End Sub
    End Class

    Public Class ModelItem
        <Xml.Serialization.XmlElement("Name")> Public name As String

        ''' <summary>
        ''' The base class reports TSD; each subclass overrides this, and the drag handlers branch
        ''' on it.
        ''' </summary>
        Public Overridable ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    Public Class TSDItem : Inherits ModelItem
        ''' <summary>
        ''' node sits in the zone tree and node2 in the report tree. node2 directly holds exported
        ''' zones and is added to reportModel only while it has any.
        ''' </summary>
        Public node As TreeItem
        Public node2 As TreeItem
        Public groups As New Dictionary(Of String, GroupItem)          'string = group name
        Public zones As New Dictionary(Of String, ZoneItem)            'string = zone GUID

        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    Public Class GroupItem : Inherits ModelItem
        Public node As TreeItem
        Public tsd As TSDItem
        ''' <summary>
        ''' Holds every zone of the group, including those now in the report tree, so a zone dragged
        ''' back can be re-attached.
        ''' </summary>
        Public zones As New Dictionary(Of String, ZoneItem)            'string = zone GUID

        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class

    Public Class ZoneItem : Inherits ModelItem
        <Xml.Serialization.XmlElement("GUID")> Public guid As String
        <Xml.Serialization.XmlIgnore()> Public tsd As TSDItem
        <Xml.Serialization.XmlIgnore()> Public groups As New Dictionary(Of String, GroupItem) 'string = group name
        ''' <summary>
        ''' True while the zone is in the report tree. The drag handlers and the filter choose a
        ''' side from it, and it is written to the saved configuration.
        ''' </summary>
        <Xml.Serialization.XmlElement("Export")> Public export As Boolean

        <Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Kind reported by ModelItem.Type, used to tell TSD, group and zone tree nodes apart.
    ''' </summary>
    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum
End Class
