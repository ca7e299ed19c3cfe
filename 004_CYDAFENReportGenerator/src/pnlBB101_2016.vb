' Builds a panel where the user picks zones from one or more TSD result files and gives each a
' system type and a space type before a report runs. Populate opens each TSD and its TBD building
' file, checks the weather year and the simulated day range, and builds a TSDItem, GroupItem and
' ZoneItem model that both trees share. It then restores earlier choices from a saved XML file.
' Drag and drop moves zones between the available tree (zonesModel) and the report tree
' (reportModel) by toggling ZoneItem.export. A text filter swaps in flat models rebuilt from the
' same items, and IsValid packs the choices into reportGlobals.args, so it must run after
' Populate.
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports CYDAFEN.Controls

Public Class pnlBB101_2016
    ''' <summary>
    ''' One TSDItem per loaded file, in the order the files were given. It is rebuilt by Populate,
    ''' read by the filter and passed on by IsValid.
    ''' </summary>
    Public model As New List(Of TSDItem)

    ''' <summary>
    ''' Full trees: zonesModel holds zones not yet exported, under their TSD and group nodes;
    ''' reportModel holds exported zones directly under each TSD's node2.
    ''' </summary>
    Private zonesModel As New Tree.TreeModel
    Private reportModel As New Tree.TreeModel

    ''' <summary>
    ''' Flat TSD-to-zone trees rebuilt by filterTreeView on each filter change; they are shown in
    ''' place of the full models while the filter text is not empty.
    ''' </summary>
    Private filteredZonesModel As New Tree.TreeModel
    Private filteredReportModel As New Tree.TreeModel

#Region "Constructor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblTSDZones.Text = RM.GetString("pnlBB101_lblTSDZones")
        Me.grpZones.Text = RM.GetString("pnlBB101_grpZones")
        Me.grpReportZones.Text = RM.GetString("pnlBB101_grpReportZones")

        Me.grpOptions.Text = RM.GetString("pnlTSDPeakLoads_grpOptions")
        Me.chkWeather.Text = RM.GetString("pnlDFES_Output_Weather_Data")
        Me.chkOverheating.Text = RM.GetString("pnlBB101_chkOverheating")
        Me.chkPollutant.Text = RM.GetString("pnlBB101_chkPollutant")
        Me.lblBuildngCat.Text = RM.GetString("DFES_lblBuildingCat")
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryI"))
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryII"))
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryIII"))
        ' Sets the default building category; Populate may replace it from the saved XML.
        Me.cmbBuildingCat.SelectedIndex = 1
        Me.chkDaybydayResults.Text = RM.GetString("DFES_cbxDay")
        Me.lblFilter.Text = RM.GetString("pnlDFES_lblFilter")

        'Set Text Strings for cmbSystemType and lblSystemType

        Me.lblSystemType.Text = RM.GetString("pnlBB101_2016_lblSystemType")
        Me.btnSet.Text = RM.GetString("pnlBB101_2016_btnSet")
        ' The order these items are added fixes the index stored in ZoneItem.systemTypeInteger (0,
        ' 1, 2); both drop handling and btnSet_Click map the index back to the same strings, so
        ' the order must stay in step with them.
        Me.cmbSystemType.Items.Add(RM.GetString("BB101_2016_NatVent"))
        Me.cmbSystemType.Items.Add(RM.GetString("BB101_2016_MechVent"))
        Me.cmbSystemType.Items.Add(RM.GetString("BB101_2016_Hybrid"))
        Me.cmbSystemType.SelectedIndex = 0

        ' Setting Checked here raises chkOverheating_CheckStateChanged, which leaves chkWeather
        ' enabled.
        Me.chkOverheating.Checked = True

        'Set Text Strings for cmbSpaceType and lblSpaceType
        Me.lblSpaceType.Text = RM.GetString("pnlBB101_2016_lblSpaceType")
        ' As with system type, the index of each item (0 to 5) is what is saved as
        ' spaceTypeInteger and mapped back to text elsewhere.
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_TeachingSpaces"))
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_Offices"))
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_SportsHall"))
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_SportsHallUsedForExams"))
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_AtriaAndCorridors"))
        Me.cmbSpaceType.Items.Add(RM.GetString("BB101_2016_Other"))
        Me.cmbSpaceType.SelectedIndex = 0

    End Sub
#End Region

#Region "Init"
    ''' <summary>
    ''' Returns True once the model and both trees are built and any saved selection is restored; it
    ''' returns False after a message on any failure. Each file must open and have a TBD whose
    ''' weather year name contains "DSY", and its results must span day 121 through day 273; files
    ''' are processed in order and a failing file stops the whole load.
    ''' </summary>
    Public Function Populate(ByVal tsdfiles As List(Of String)) As Boolean
        ' The locals start as the shared documents in reportGlobals; identity checks against those
        ' globals decide which documents this method opened and so must release.
        Dim tbdDoc As TBD.TBDDocument = reportGlobals.tbdDoc
        Dim tsdDoc As TSD.TSDDocument = reportGlobals.tsdDoc
        Try
            Me.model.Clear()

            Me.zonesModel.Nodes.Clear()
            Me.reportModel.Nodes.Clear()

            'Test if tsdfiles is empty
            If tsdfiles.Count = 0 Then tsdfiles.Add(reportGlobals.FilePath)
            ' When the caller passed an empty list, reportGlobals.FilePath was just appended to
            ' it, so the caller's own list now holds that path. On the first pass an already
            ' shared tsdDoc is used as it is; later passes open their own, because the locals are
            ' set to Nothing at the end of each pass.
            For Each tsdfile In tsdfiles
                If tsdDoc Is Nothing Then
                    tsdDoc = Nothing
                    ' Creation of the COM document goes through Retry.RetryAction instead of a
                    ' plain New.
                    Retry.RetryAction(Sub() tsdDoc = New TSD.TSDDocument, 5, 100)
                    If Not tsdDoc.openReadOnly(tsdfile) Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                        tsdDoc = Nothing
                        Throw New Exception(FmtStr("TSDOpenError", tsdfile))
                    End If
                End If
                'This needs to be inside the for loop in case you're running more than one TSD. Otherwise it'll take the tbd of the first TSD only
                Dim tbdfile As String = tsdDoc.SimulationData.buildingPath
                'Check that the tbd file exists. 
                If tbdDoc Is Nothing Then
                    tbdDoc = Nothing
                    Retry.RetryAction(Sub() tbdDoc = New TBD.TBDDocument, 5, 100)
                    ' For the TBD document a return of 0 from openReadOnly is treated as failure,
                    ' unlike the Boolean test used for the TSD.
                    If tbdDoc.openReadOnly(tbdfile) = 0 Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                        If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                        tbdDoc = Nothing
                        tsdDoc = Nothing
                        Throw New Exception(RM.GetString("pnlBB101_2016_TBDFileNotFound"))
                    End If
                End If

                'Check if DSY file is used in tbd.
                If Not tbdDoc.Building.GetWeatherYear.name.Contains("DSY") Then
                    ' Reached when the building's weather year name lacks "DSY"; documents not
                    ' owned by reportGlobals are released before the exception goes to the outer
                    ' Catch.
                    If tbdDoc IsNot reportGlobals.tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                    If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                    tbdDoc = Nothing
                    tsdDoc = Nothing
                    Throw New Exception(RM.GetString("pnlBB101_2016_DSYNotUsed"))
                End If

                ' Returns False without showing a message when FileAccess cannot open the TBD file
                ' read-only.
                If Not CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(tbdfile, False) Then
                    If tbdDoc IsNot reportGlobals.tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                    If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If

                ' Both bounds are checked: for example firstDay 100 with lastDay 300 passes, while
                ' firstDay 130 or lastDay 250 fails.
                If tsdDoc.SimulationData.firstDay > 121 Or tsdDoc.SimulationData.lastDay < 273 Then
                    MsgBox("Simulation results do not contain all required days (121 - 273).")
                    If tbdDoc IsNot reportGlobals.tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                    If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If


                Dim tsdModel As New TSDItem

                ' Uses the last path segment as the display name, for example "C:/p/job.tsd" gives
                ' "job.tsd".
                tsdModel.name = tsdfile.Replace("/", "\").Split(New [Char]() {"\"c}).Last
                Me.model.Add(tsdModel)

                Dim groupDataIndex As Integer = 1
                ' Zone data groups are 1-based and the loop ends at the first index that returns
                ' Nothing; each index is fetched twice.
                While Not tsdDoc.SimulationData.GetZoneDataGroup(groupDataIndex) Is Nothing
                    Dim groupData As TSD.ZoneDataGroup = tsdDoc.SimulationData.GetZoneDataGroup(groupDataIndex)

                    Dim groupModel As GroupItem

                    ' Groups are keyed by name, so two groups with the same name in one file merge
                    ' into one GroupItem.
                    If tsdModel.groups.ContainsKey(groupData.name) Then
                        groupModel = tsdModel.groups(groupData.name)
                    Else
                        groupModel = New GroupItem
                        groupModel.name = groupData.name
                        groupModel.tsd = tsdModel

                        tsdModel.groups.Add(groupData.name, groupModel)
                    End If

                    Dim zoneDataIndex As Integer = 1
                    While Not groupData.GetZoneData(zoneDataIndex) Is Nothing
                        Dim zoneData As TSD.ZoneData = groupData.GetZoneData(zoneDataIndex)

                        Dim zoneModel As ZoneItem

                        ' Zones are keyed by GUID, so a zone found in several groups reuses one
                        ' ZoneItem and is linked both ways to every group it appears in.
                        If tsdModel.zones.ContainsKey(zoneData.zoneGUID) Then
                            zoneModel = tsdModel.zones(zoneData.zoneGUID)
                        Else
                            zoneModel = New ZoneItem
                            zoneModel.name = zoneData.name
                            zoneModel.guid = zoneData.zoneGUID
                            zoneModel.tsd = tsdModel

                            tsdModel.zones.Add(zoneModel.guid, zoneModel)
                        End If

                        If Not zoneModel.groups.ContainsKey(groupModel.name) Then
                            zoneModel.groups.Add(groupModel.name, groupModel)
                        End If

                        If Not groupModel.zones.ContainsKey(zoneModel.guid) Then
                            groupModel.zones.Add(zoneModel.guid, zoneModel)
                        End If

                        zoneDataIndex += 1
                    End While

                    groupDataIndex += 1
                End While
                ' A fresh catch-all group is made for each file; it is kept only if it ends up
                ' with zones.
                Dim noGroupModel As New GroupItem

                noGroupModel.name = "<No Zone Group>"
                noGroupModel.tsd = tsdModel


                groupDataIndex = 1
                ' Scans the building's full zone list for zones seen in no group. For example,
                ' with building zones A, B and C and groups holding only A, B and C go under "<No
                ' Zone Group>".
                While Not tsdDoc.SimulationData.GetBuildingData.GetZoneData(groupDataIndex) Is Nothing
                    Dim zoneData As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(groupDataIndex)

                    Dim zoneModel As ZoneItem = Nothing
                    If Not tsdModel.zones.ContainsKey(zoneData.zoneGUID) Then
                        zoneModel = New ZoneItem
                        zoneModel.name = zoneData.name
                        zoneModel.guid = zoneData.zoneGUID
                        zoneModel.tsd = tsdModel

                        tsdModel.zones.Add(zoneModel.guid, zoneModel)

                        zoneModel.groups.Add(noGroupModel.name, noGroupModel)
                        noGroupModel.zones.Add(zoneModel.guid, zoneModel)
                    End If

                    groupDataIndex += 1
                End While

                If noGroupModel.zones.Count > 0 Then
                    tsdModel.groups.Add(noGroupModel.name, noGroupModel)
                End If
                ' Only documents opened in this loop are released. The shared ones stay with
                ' reportGlobals.
                If tsdDoc IsNot reportGlobals.tsdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                End If
                If tbdDoc IsNot reportGlobals.tbdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                End If

                ' Clearing both locals makes the next file open its own TSD and TBD documents.
                tsdDoc = Nothing
                tbdDoc = Nothing
            Next
            ' Builds the full zones tree. A zone in two groups gets two nodes that share one
            ' ZoneItem, one under each group.
            For Each tsdModel As TSDItem In Me.model
                Dim tsdNode As New TreeItem(tsdModel.name, Me.imgs.Images("tsddoc"), tsdModel)
                ' node2 is the TSD's node in the report tree; it is only added to reportModel once
                ' a zone of that file is exported.
                Dim tsdNode2 As New TreeItem(tsdModel.name, Me.imgs.Images("tsddoc"), tsdModel)

                tsdModel.node = tsdNode
                tsdModel.node2 = tsdNode2
                Me.zonesModel.Nodes.Add(tsdNode)

                For Each groupModel As GroupItem In tsdModel.groups.Values
                    Dim groupNode As New TreeItem(groupModel.name, Me.imgs.Images("zonegroup"), groupModel)

                    groupModel.node = groupNode
                    tsdNode.Nodes.Add(groupNode)

                    For Each zoneModel As ZoneItem In groupModel.zones.Values
                        Dim zoneNode As New TreeItem(zoneModel.name, Me.imgs.Images("zone"), zoneModel)

                        groupNode.Nodes.Add(zoneNode)
                    Next
                Next

            Next
            ' The models are attached only after the trees are fully built.
            Me.tvwZones.Model = Me.zonesModel

            Me.tvwReportZones.Model = Me.reportModel

            Try
                ' The saved XML is looked up from the first file only. For example, "C:\p\job.tsd"
                ' gives "C:\p\Report XMLs\jobBB101_2016.xml". A path with no slash makes
                ' Substring throw, which the Catch below handles. Only a lower-case ".tsd"
                ' extension is replaced.
                Dim lastIndx As Integer = tsdfiles.First.Replace("/", "\").LastIndexOf("\")
                ' The directory found from the last backslash has "\Report XMLs" inserted after
                ' it.
                Dim xmlPath As String = tsdfiles.First.Replace("/", "\").Substring(0, lastIndx).Insert(lastIndx, "\Report XMLs")
                Dim xmlName As String = tsdfiles.First.Replace("\", "/").Split("/"c).Last.Replace(".tsd", "BB101_2016.xml")
                Dim xmlFile As String = xmlPath.Insert(xmlPath.Length, "\" + xmlName)
                If File.Exists(xmlFile) Then
                    Dim BB101_2016Item As BB101_2016XMLItem
                    Using xmlReader As New StreamReader(xmlFile)
                        Dim deSerial As XmlSerializer = New XmlSerializer(GetType(BB101_2016XMLItem))
                        BB101_2016Item = CType(deSerial.Deserialize(xmlReader), BB101_2016XMLItem)
                    End Using

                    ' A GUID that appears twice in the XML makes Add throw, which the Catch below
                    ' reports as an XML error.
                    Dim zoneDictionary As New Dictionary(Of String, ZoneItem)
                    For Each z As ZoneItem In BB101_2016Item.BB101_2016ZoneItemList
                        zoneDictionary.Add(z.guid, z)
                    Next

                    ' chkOverheating is set before chkWeather because its change handler clears
                    ' chkWeather when overheating is off; the reverse order would overwrite the
                    ' loaded weather value.
                    chkOverheating.Checked = BB101_2016Item.BB101_2016Args.outputOverheatingData
                    chkPollutant.Checked = BB101_2016Item.BB101_2016Args.outputPollutantData
                    chkWeather.Checked = BB101_2016Item.BB101_2016Args.outputWeatherData
                    ' An index outside the three categories makes SelectedIndex throw, which is
                    ' reported by the Catch below.
                    cmbBuildingCat.SelectedIndex = BB101_2016Item.BB101_2016Args.buildingCatIndex
                    chkDaybydayResults.Checked = BB101_2016Item.BB101_2016Args.dayByDayBreakdown

                    Dim exportList As New List(Of ZoneItem)

                    ' AllNodes lists a zone once per group it belongs to, so exportList.Contains
                    ' stops a zone from being restored twice.
                    For Each n As Tree.TreeNodeAdv In tvwZones.AllNodes
                        Dim mi As ModelItem = CType(n.Tag, TreeItem).ModelItem
                        If mi.Type = ModelItemType.Zone Then
                            Dim zone As ZoneItem = CType(mi, ZoneItem)
                            If zoneDictionary.ContainsKey(zone.guid) And Not exportList.Contains(zone) Then
                                zone.export = True
                                zone.systemTypeInteger = zoneDictionary(zone.guid).systemTypeInteger
                                zone.systemType = zoneDictionary(zone.guid).systemType
                                zone.spaceTypeInteger = zoneDictionary(zone.guid).spaceTypeInteger
                                ' When the saved entry has no SpaceType, the zone falls back to
                                ' the teaching spaces text, while spaceTypeInteger keeps the saved
                                ' value (0 when the element is absent).
                                If zoneDictionary(zone.guid).spaceType Is Nothing Then
                                    zone.spaceType = RM.GetString("BB101_2016_TeachingSpaces")
                                Else
                                    zone.spaceType = zoneDictionary(zone.guid).spaceType
                                End If

                                exportList.Add(zone)
                            End If
                        End If
                    Next

                    'Remove exported zones from tree of zones to choose from
                    For Each z As ZoneItem In exportList
                        ' Moves each restored zone out of every group node in the zones tree,
                        ' scanning backwards and removing only the first node tied to it, then
                        ' detaching any group node left empty.
                        Dim gn As TreeItem
                        For Each g As GroupItem In z.groups.Values
                            gn = g.node
                            For i As Integer = gn.Nodes.Count - 1 To 0 Step -1
                                Dim n As TreeItem = CType(gn.Nodes(i), TreeItem)
                                If n.ModelItem Is z Then
                                    gn.Nodes.Remove(n)
                                    Exit For
                                End If
                            Next

                            If gn.Nodes.Count = 0 Then
                                gn.Parent.Nodes.Remove(gn)
                            End If
                        Next


                        ' Gives the zone a new node under its TSD's node2 and attaches node2 to
                        ' the report tree the first time it is needed.
                        Dim zn As New TreeItem(z.name, Me.imgs.Images("zone"), z)

                        z.tsd.node2.Nodes.Add(zn)
                        If Not Me.reportModel.Nodes.Contains(z.tsd.node2) Then
                            Me.reportModel.Nodes.Add(z.tsd.node2)
                        End If

                    Next
                End If
            Catch ex As Exception
                ' A failed XML load leaves the trees built but shows an error and returns False.
                MessageBox.Show(RM.GetString("Error_XMLTSD"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            For Each node As Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                ' Only nodes at Level 1 are expanded, so deeper levels stay collapsed.
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next

            If Me.reportModel.Nodes.Count > 0 Then Me.tvwReportZones.ExpandAll()

            Return True

        Catch ex As Exception
            ' Releases documents this method opened before showing the exception message; the
            ' shared reportGlobals documents are left open.
            If tbdDoc IsNot reportGlobals.tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
            If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
            MessageBox.Show(ex.Message.ToString, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
#End Region

#Region "Gets data from form"
    ''' <summary>
    ''' Returns False after a message when no zone is in the report tree or when neither overheating
    ''' nor pollutant output is chosen. Otherwise it stores a new pnlBB101_2016ArgClass in
    ''' reportGlobals.args, holding the whole model (zones carry their export flags and types) plus
    ''' the option settings.
    ''' </summary>
    Public Function IsValid() As Boolean
        If reportModel.Nodes.Count = 0 Then 'Check if there are any zones in the report
            MessageBox.Show(reportGlobals.RM.GetString("pnlBB101_2016_NoSelectedZones"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf Not chkOverheating.Checked AndAlso Not chkPollutant.Checked Then
            MessageBox.Show(reportGlobals.RM.GetString("pnlBB101_2016_NoOutputError"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else

            Dim args As New pnlBB101_2016ArgClass

            args.model = Me.model

            args.buildingCatIndex = Me.cmbBuildingCat.SelectedIndex
            ' TryCast yields Nothing when no category is selected.
            args.buildingCat = TryCast(Me.cmbBuildingCat.SelectedItem, String)
            args.outputWeatherData = Me.chkWeather.Checked

            args.outputOverheatingData = Me.chkOverheating.Checked
            args.outputPollutantData = Me.chkPollutant.Checked
            args.dayByDayBreakdown = Me.chkDaybydayResults.Checked

            reportGlobals.args = args

            Return True
        End If
    End Function
#End Region

#Region "tvwZones Drag and Drop"
    ''' <summary>
    ''' Handles zones dropped back from the report tree. It first gathers the ZoneItems behind the
    ''' selected report nodes, then for each exported one rebuilds its nodes under every group in
    ''' the zones tree and removes it from the report tree.
    ''' </summary>
    Private Sub tvwZones_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragDrop

        Dim exportZones As New List(Of ZoneItem)
        For Each n As Tree.TreeNodeAdv In Me.tvwReportZones.SelectedNodes

            Dim selectedItem As ModelItem = CType(n.Tag, TreeItem).ModelItem

            Select Case selectedItem.Type
                Case ModelItemType.TSD
                    ' Without a filter, all zones of the file are gathered, including ones not
                    ' exported; the export test below skips those.
                    If Me.txtFilter.Text = "" Then
                        Dim tsdModel As TSDItem = CType(selectedItem, TSDItem)
                        For Each zoneModel As ZoneItem In tsdModel.zones.Values

                            If Not exportZones.Contains(zoneModel) Then
                                exportZones.Add(zoneModel)
                            End If

                        Next
                    Else
                        ' With a filter active, only the zones visible under the filtered TSD node
                        ' are taken.
                        For Each ChildNode In n.Children
                            Dim zoneModel As ZoneItem = CType(CType(ChildNode.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not exportZones.Contains(zoneModel) Then
                                exportZones.Add(zoneModel)
                            End If
                        Next
                    End If

                ' The report tree holds only TSD and zone nodes, so a group selection adds
                ' nothing.
                Case ModelItemType.Group

                Case ModelItemType.Zone
                    Dim zoneModel As ZoneItem = CType(selectedItem, ZoneItem)
                    If Not exportZones.Contains(zoneModel) Then
                        exportZones.Add(zoneModel)
                    End If

            End Select

        Next

        For Each zoneModel As ZoneItem In exportZones

            If zoneModel.export = True Then
                Dim matchingGroupNode As TreeItem
                For Each matchingGroupItem As GroupItem In zoneModel.groups.Values
                    matchingGroupNode = matchingGroupItem.node
                    ' A group node emptied earlier was detached from the TSD node, so it is
                    ' re-attached (after the existing groups) before the zone goes back under it.
                    If Not zoneModel.tsd.node.Nodes.Contains(matchingGroupNode) Then
                        zoneModel.tsd.node.Nodes.Add(matchingGroupNode)
                    End If

                    ' A new zone node is added under each group the zone belongs to, matching how
                    ' Populate builds the tree.
                    Dim zoneNode As New TreeItem(zoneModel.name, Me.imgs.Images("zone"), zoneModel)
                    matchingGroupNode.Nodes.Add(zoneNode)
                Next
                Dim matchingNode As TreeItem = Nothing
                For Each n As TreeItem In zoneModel.tsd.node2.Nodes
                    If n.ModelItem Is zoneModel Then
                        matchingNode = n
                        Exit For
                    End If
                Next
                ' Drops the zone's single node from the report tree and detaches the TSD's node2
                ' once it has no zones left.
                zoneModel.tsd.node2.Nodes.Remove(matchingNode)

                zoneModel.export = False

                If zoneModel.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(zoneModel.tsd.node2)
                End If

            End If

        Next
        ' The filtered models are copies, so they are rebuilt to show the move.
        If Me.txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(Me.txtFilter.Text))
        End If


    End Sub
    'This code block allows the report zone tree to act as a drop target.
    Private dragSource As Tree.TreeViewAdv

    ''' <summary>
    ''' Together with ItemDrag, dragSource makes each tree accept a move only when the drag started
    ''' in the other tree.
    ''' </summary>
    Private Sub tvwZones_DragOver(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragOver

        If Me.dragSource Is Me.tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If

    End Sub

    ''' <summary>
    ''' dragSource is recorded before DoDragDropSelectedNodes starts the drag, because DragOver on
    ''' the target reads it during the drag.
    ''' </summary>
    Private Sub tvwZones_ItemDrag(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwZones.ItemDrag

        Me.dragSource = Me.tvwZones

        Me.tvwZones.DoDragDropSelectedNodes(System.Windows.Forms.DragDropEffects.Move)

    End Sub

    ''' <summary>
    ''' Handles zones dropped into the report tree. It gathers ZoneItems from the selected nodes of
    ''' the zones tree, removes each non-exported one from every group node, adds it under its TSD's
    ''' node2, marks it exported and stamps it with the current system and space type choices.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragDrop

        Dim exportZones As New List(Of ZoneItem)
        For Each n As Tree.TreeNodeAdv In Me.tvwZones.SelectedNodes

            Dim selectedItem As ModelItem = CType(n.Tag, TreeItem).ModelItem

            Select Case selectedItem.Type
                Case ModelItemType.TSD
                    If Me.txtFilter.Text = "" Then
                        Dim tsdModel As TSDItem = CType(selectedItem, TSDItem)
                        For Each zoneModel As ZoneItem In tsdModel.zones.Values

                            If Not exportZones.Contains(zoneModel) Then
                                exportZones.Add(zoneModel)
                            End If

                        Next
                    Else
                        For Each ChildNode In n.Children
                            Dim zoneModel As ZoneItem = CType(CType(ChildNode.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not exportZones.Contains(zoneModel) Then
                                exportZones.Add(zoneModel)
                            End If
                        Next
                    End If

                ' A group yields all of its zones; a zone shared with another group is taken once
                ' thanks to the Contains test.
                Case ModelItemType.Group
                    Dim groupModel As GroupItem = CType(selectedItem, GroupItem)
                    For Each zoneModel As ZoneItem In groupModel.zones.Values
                        If Not exportZones.Contains(zoneModel) Then
                            exportZones.Add(zoneModel)
                        End If
                    Next


                Case ModelItemType.Zone
                    Dim zoneModel As ZoneItem = CType(selectedItem, ZoneItem)
                    If Not exportZones.Contains(zoneModel) Then
                        exportZones.Add(zoneModel)
                    End If

            End Select

        Next
        For Each zoneModel As ZoneItem In exportZones

            ' Zones already exported are skipped, so dragging a whole TSD does not reset types set
            ' earlier on its exported zones.
            If Not zoneModel.export Then

                For Each matchingGroupItem In zoneModel.groups.Values
                    Dim matchingGroupItemNode As TreeItem = CType(matchingGroupItem.node, TreeItem)
                    ' Scans backwards and removes only the first node tied to this zone in each
                    ' group.
                    For i As Integer = matchingGroupItemNode.Nodes.Count - 1 To 0 Step -1
                        Dim n As TreeItem = CType(matchingGroupItemNode.Nodes(i), TreeItem)
                        If n.ModelItem Is zoneModel Then
                            matchingGroupItemNode.Nodes.Remove(n)
                            Exit For
                        End If
                    Next
                    ' An emptied group node is detached from its TSD node; tvwZones_DragDrop
                    ' re-attaches it if a zone returns.
                    If matchingGroupItemNode.Nodes.Count = 0 Then
                        matchingGroupItemNode.Parent.Nodes.Remove(matchingGroupItemNode)
                    End If

                Next


                Dim zoneNode As New TreeItem(zoneModel.name, Me.imgs.Images("zone"), zoneModel)

                zoneModel.tsd.node2.Nodes.Add(zoneNode)

                zoneModel.export = True

                ' The combo index picks the text: for example index 2 sets systemTypeInteger to 2
                ' and systemType to the Hybrid string. An index with no case leaves the previous
                ' text.
                zoneModel.systemTypeInteger = Me.cmbSystemType.SelectedIndex
                If zoneModel.systemTypeInteger = 0 Then
                    zoneModel.systemType = RM.GetString("BB101_2016_NatVent")
                ElseIf zoneModel.systemTypeInteger = 1 Then
                    zoneModel.systemType = RM.GetString("BB101_2016_MechVent")
                ElseIf zoneModel.systemTypeInteger = 2 Then
                    zoneModel.systemType = RM.GetString("BB101_2016_Hybrid")
                End If

                ' Same mapping as in btnSet_Click: indexes 0 to 5 follow the order items were
                ' added in the constructor.
                zoneModel.spaceTypeInteger = Me.cmbSpaceType.SelectedIndex
                Select Case zoneModel.spaceTypeInteger
                    Case 0
                        zoneModel.spaceType = RM.GetString("BB101_2016_TeachingSpaces")
                    Case 1
                        zoneModel.spaceType = RM.GetString("BB101_2016_Offices")
                    Case 2
                        zoneModel.spaceType = RM.GetString("BB101_2016_SportsHall")
                    Case 3
                        zoneModel.spaceType = RM.GetString("BB101_2016_SportsHallUsedForExams")
                    Case 4
                        zoneModel.spaceType = RM.GetString("BB101_2016_AtriaAndCorridors")
                    Case 5
                        zoneModel.spaceType = RM.GetString("BB101_2016_Other")
                End Select

                ' node2 is attached to the report tree only on the first zone exported from that
                ' file.
                If Not Me.reportModel.Nodes.Contains(zoneModel.tsd.node2) Then
                    Me.reportModel.Nodes.Add(zoneModel.tsd.node2)
                End If
            End If

        Next
        If Me.txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(Me.txtFilter.Text))
        End If

        ' Expanding after the drop keeps newly added zones visible.
        Me.tvwReportZones.ExpandAll()


    End Sub

    ''' <summary>
    ''' Accepts a move only when the drag began in the zones tree.
    ''' </summary>
    Private Sub tvwReportZones_DragOver(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragOver

        If Me.dragSource Is Me.tvwZones Then

            e.Effect = DragDropEffects.Move
        End If

    End Sub

    ''' <summary>
    ''' Marks the report tree as the drag source for tvwZones_DragOver.
    ''' </summary>
    Private Sub tvwReportZones_ItemDrag(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwReportZones.ItemDrag

        Me.dragSource = Me.tvwReportZones

        Me.tvwReportZones.DoDragDropSelectedNodes(System.Windows.Forms.DragDropEffects.Move)

    End Sub
#End Region

#Region "Filter"
    ''' <summary>
    ''' An empty filter restores the full models and the default expansion; any other text rebuilds
    ''' the filtered views.
    ''' </summary>
    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFilter.TextChanged

        If Me.txtFilter.Text = "" Then

            'Zones Tree
            Me.tvwZones.Model = Me.zonesModel
            'Report Zones tree
            Me.tvwReportZones.Model = Me.reportModel
            Me.tvwReportZones.ExpandAll()

            For Each node As Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next

        Else
            filterTreeView(filterUsingString(Me.txtFilter.Text))

        End If

    End Sub

    ''' <summary>
    ''' Returns every ZoneItem across all files whose name contains the text, ignoring case.
    ''' Regex.Escape makes the text literal, so a filter of "L1.0" matches "l1.0" but not "L1x0". An
    ''' empty string matches every zone.
    ''' </summary>
    Public Function filterUsingString(ByVal str As String) As Microsoft.VisualBasic.Collection
        Dim pattern As String = str
        Dim foundZoneNodes As New Microsoft.VisualBasic.Collection
        For Each tsdModel As TSDItem In model

            'Check each zone for whether it has a string matching the filter
            For Each zoneModel As ZoneItem In tsdModel.zones.Values

                Dim r As New Regex(Regex.Escape(pattern), RegexOptions.IgnoreCase)
                If r.IsMatch(zoneModel.name) Then
                    foundZoneNodes.Add(zoneModel)
                End If
            Next

        Next
        Return foundZoneNodes
    End Function
    ''' <summary>
    ''' Builds flat trees with one node per file and matched zones directly under it, with no
    ''' groups. Exported zones go to the report side and the rest to the zones side, so groups are
    ''' not shown while filtering.
    ''' </summary>
    Public Sub filterTreeView(ByVal foundZoneNodes As Microsoft.VisualBasic.Collection)

        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()
        For Each tsdModel As TSDItem In model

            ' New nodes are made each time so the full trees keep their own nodes untouched.
            Dim tsdNode As New TreeItem(tsdModel.name, imgs.Images("TSDDoc"), tsdModel)
            Dim tsdNode2 As New TreeItem(tsdModel.name, imgs.Images("TSDDoc"), tsdModel)

            For Each zoneModel As ZoneItem In foundZoneNodes
                Dim zoneNode As New TreeItem(zoneModel.name, imgs.Images("Zone"), zoneModel)

                If zoneModel.tsd Is tsdModel Then
                    If zoneModel.export Then
                        tsdNode2.Nodes.Add(zoneNode)
                    Else
                        tsdNode.Nodes.Add(zoneNode)
                    End If
                End If

            Next
            ' Every file gets a TSD node on both sides, even when none of its zones matched.
            filteredReportModel.Nodes.Add(tsdNode2)
            filteredZonesModel.Nodes.Add(tsdNode)
        Next

        'Zones Tree
        If zonesModel.Nodes.Count > 0 Then Me.tvwZones.Model = Me.filteredZonesModel
        'Report Zones tree
        If Me.reportModel.Nodes.Count > 0 Then Me.tvwReportZones.Model = Me.filteredReportModel
        ' The filtered trees are expanded in full since they have no group level.
        Me.tvwZones.ExpandAll()
        Me.tvwReportZones.ExpandAll()
    End Sub
#End Region

    ''' <summary>
    ''' Applies the current system type and space type choices to every selected zone node in the
    ''' report tree; TSD nodes in the selection are ignored.
    ''' </summary>
    Private Sub btnSet_Click(sender As Object, e As EventArgs) Handles btnSet.Click
        For Each n As Tree.TreeNodeAdv In Me.tvwReportZones.SelectedNodes

            Dim selectedItem As ModelItem = CType(n.Tag, TreeItem).ModelItem

            If selectedItem.Type = ModelItemType.Zone Then
                Dim zone As ZoneItem = CType(selectedItem, ZoneItem)
                'Setting the integer value of the system type
                zone.systemTypeInteger = Me.cmbSystemType.SelectedIndex
                'Setting the string value of the system type to represent the integer
                If zone.systemTypeInteger = 0 Then
                    zone.systemType = RM.GetString("BB101_2016_NatVent")
                ElseIf zone.systemTypeInteger = 1 Then
                    zone.systemType = RM.GetString("BB101_2016_MechVent")
                ElseIf zone.systemTypeInteger = 2 Then
                    zone.systemType = RM.GetString("BB101_2016_Hybrid")
                End If

            End If

            ' Same zone test as above, this time for the space type.
            If selectedItem.Type = ModelItemType.Zone Then
                Dim zone As ZoneItem = CType(selectedItem, ZoneItem)
                'Setting the integer value of the space type
                zone.spaceTypeInteger = Me.cmbSpaceType.SelectedIndex
                'Setting the string value of the space type to represent the integer
                Select Case zone.spaceTypeInteger
                    Case 0
                        zone.spaceType = RM.GetString("BB101_2016_TeachingSpaces")
                    Case 1
                        zone.spaceType = RM.GetString("BB101_2016_Offices")
                    Case 2
                        zone.spaceType = RM.GetString("BB101_2016_SportsHall")
                    Case 3
                        zone.spaceType = RM.GetString("BB101_2016_SportsHallUsedForExams")
                    Case 4
                        zone.spaceType = RM.GetString("BB101_2016_AtriaAndCorridors")
                    Case 5
                        zone.spaceType = RM.GetString("BB101_2016_Other")
                End Select

            End If
        Next

        ' Refresh redraws the report tree so the changed types show.
        Me.tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' Also runs when the constructor or Populate sets Checked in code, not only on user clicks.
    ''' </summary>
    Private Sub chkOverheating_CheckStateChanged(sender As Object, e As EventArgs) Handles chkOverheating.CheckStateChanged
        'Weather data can only be output together with the overheating results
        If Me.chkOverheating.Checked = True Then
            Me.chkWeather.Enabled = True
        Else
            Me.chkWeather.Checked = False
            Me.chkWeather.Enabled = False
        End If

    End Sub

#Region "ModelItem and Sub Classes"
    ''' <summary>
    ''' Tells the three model levels apart without type checks; the drag, filter and restore code
    ''' switch on it.
    ''' </summary>
    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

    ''' <summary>
    ''' A tree node that carries the ModelItem it shows; handlers read that item back through the
    ''' node's Tag.
    ''' </summary>
    Public Class TreeItem
        Inherits Tree.Node

        Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            MyBase.Text = name
            MyBase.Image = img

            ModelItem = item
        End Sub

        ''' <summary>
        ''' Gives the zone's system type text, or "" for TSD and group items or a node with no item.
        ''' </summary>
        Public ReadOnly Property SystemType() As String
            Get
                If Me.ModelItem Is Nothing Then
                    Return ""
                ElseIf ModelItem.Type = ModelItemType.Zone Then
                    Return CType(Me.ModelItem, ZoneItem).systemType.ToString
                End If
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Gives the zone's space type text, or "" for other items.
        ''' </summary>
        Public ReadOnly Property SpaceType() As String
            Get
                If Me.ModelItem Is Nothing Then
                    Return ""
                ElseIf ModelItem.Type = ModelItemType.Zone Then
                    Return CType(Me.ModelItem, ZoneItem).spaceType.ToString
                End If
                Return ""
            End Get
        End Property

        Public ModelItem As ModelItem

    End Class

    ''' <summary>
    ''' Base for the model items; name is serialised as the Name element. The base Type reports TSD,
    ''' and each subclass overrides it.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")> Public name As String

        Public Overridable ReadOnly Property Type As ModelItemType
            Get
                Return pnlBB101_2016.ModelItemType.TSD
            End Get
        End Property

    End Class

    ''' <summary>
    ''' node sits in the zones tree and node2 in the report tree; groups are keyed by name and zones
    ''' by GUID, and zones holds every zone of the file once.
    ''' </summary>
    Public Class TSDItem
        Inherits ModelItem
        Public node As TreeItem
        Public node2 As TreeItem
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return pnlBB101_2016.ModelItemType.TSD
            End Get
        End Property
    End Class

    ''' <summary>
    ''' zones holds the members of this group by GUID; node is reused when the group is re-attached
    ''' after being emptied.
    ''' </summary>
    Public Class GroupItem
        Inherits ModelItem

        Public node As TreeItem
        Public tsd As TSDItem
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return pnlBB101_2016.ModelItemType.Group
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The form of a zone written to and read from the saved XML, as well as the live item in the
    ''' trees; export marks whether it is in the report tree.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem

        <XmlElement("GUID")> Public guid As String
        ''' <summary>
        ''' The back links to the file and groups are not serialised, so a zone read from XML has
        ''' them empty and is matched to a live zone by GUID.
        ''' </summary>
        <XmlIgnore> Public tsd As TSDItem
        <XmlIgnore> Public groups As New Dictionary(Of String, GroupItem)

        ''' <summary>
        ''' Both the combo index and its text are stored; Populate restores both, and the text stays
        ''' in whatever language it was saved in.
        ''' </summary>
        <XmlElement("SystemIntegerType")> Public systemTypeInteger As Integer
        <XmlElement("SystemType")> Public systemType As String

        <XmlElement("SpaceIntegerType")> Public spaceTypeInteger As Integer
        <XmlElement("SpaceType")> Public spaceType As String

        <XmlElement("Export")> Public export As Boolean
        <XmlIgnore>
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return pnlBB101_2016.ModelItemType.Zone
            End Get
        End Property

    End Class
#End Region

End Class
