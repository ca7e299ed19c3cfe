' This panel lets the user choose which zones from one or more TSD result files go into a report.
' Populate opens each file, or reuses the shared document for the first one, and checks it. It
' then builds an in-memory model of documents, zone groups and zones, and from that two trees:
' available zones grouped by zone group, and chosen zones under their document. A saved XML file
' next to the first file restores the option checkboxes and moves the zones chosen earlier into
' the report tree. Dragging between the trees moves zones and flips each zone's export flag.
' Filter text swaps both trees to rebuilt filtered models, and IsValid must run before
' selectedCategory is read.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text.RegularExpressions
Imports System.Math
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.Controls.Tree.NodeControls
Imports TasConv
Imports System.Xml.Serialization
Imports System.IO
Imports TSD

Public Class pnlDFES
    ''' <summary>
    ''' One TSDItem per file handled by Populate. Validation, filtering and drag and drop all read
    ''' it; it is cleared at the start of each Populate.
    ''' </summary>
    Public model As New List(Of TSDItem)
    ''' <summary>
    ''' Tree shown in tvwZones: document, then zone group, then zone, for zones not yet chosen. A
    ''' zone that belongs to several groups appears under each of them.
    ''' </summary>
    Private zonesModel As New TreeModel
    ''' <summary>
    ''' Tree shown in tvwReportZones: each document's node2 with one child per zone whose export
    ''' flag is True. A document node is present only while it has at least one zone.
    ''' </summary>
    Private reportModel As New TreeModel
    ''' <summary>
    ''' Rebuilt from scratch by filterTreeView on every filter change. It is flat (document, then
    ''' zone, with no groups) and never changes the model items.
    ''' </summary>
    Private filteredZonesModel As New TreeModel
    Private filteredReportModel As New TreeModel
    ''' <summary>
    ''' Copied from the building category combo index in IsValid, so it holds 0 until IsValid
    ''' succeeds. The values 0 to 2 follow the order of the three category items.
    ''' </summary>
    Public selectedCategory As Integer = 0

    ''' <summary>
    ''' Set by each tree's ItemDrag, so each DragOver allows a Move only when the drag began on the
    ''' other tree. Dropping a node on its own tree gets no effect.
    ''' </summary>
    Private dragSource As TreeViewAdv
    ''' <summary>
    ''' Loads the localized control texts and fills the three building categories. A saved XML
    ''' selection in Populate can later override the default category.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblTSDZones.Text = RM.GetString("pnlBB101_lblTSDZones")
        Me.grpZones.Text = RM.GetString("pnlBB101_grpZones")
        Me.grpReportZones.Text = RM.GetString("pnlBB101_grpReportZones")
        Me.grpOptions.Text = RM.GetString("pnlTSDPeakLoads_grpOptions")
        Me.chkWeather.Text = RM.GetString("pnlDFES_Output_Weather_Data")
        Me.chkPSBP.Text = RM.GetString("DFES_chkPSBP")
        Me.lblBuildngCat.Text = RM.GetString("DFES_lblBuildingCat")
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryI"))
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryII"))
        Me.cmbBuildingCat.Items.Add(RM.GetString("DFES_CategoryIII"))
        ' Index 1 selects the second category as the default.
        Me.cmbBuildingCat.SelectedIndex = 1
        Me.cbxDaybydayResults.Text = RM.GetString("DFES_cbxDay")
        Me.lblFilter.Text = RM.GetString("pnlDFES_lblFilter")

    End Sub

    ''' <summary>
    ''' Returns True when all files loaded and any saved selection was applied. It returns False
    ''' without a message when a building file cannot be opened. It returns False after a message
    ''' when the day range is short, the XML fails, or any other exception occurs.
    ''' </summary>
    Public Function Populate(ByVal tsdfiles As List(Of String)) As Boolean

        ' The converter is initialised with 1 only to get the unit string for the wind speed
        ' column header. The column stays hidden until the ceiling fan checkbox is ticked.
        Dim convUnit As New TasUnitClass
        convUnit.Init(1, 32)
        tvwReportZones.Columns(2).Header = String.Format("Wind Speed ({0})", convUnit.GetUnitString)
        tvwReportZones.Columns(2).IsVisible = False

        Dim tsd As TSDDocument = Nothing
        Try

            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()

            ' The shared document, if open, is used for the first loop pass whatever its file
            ' name. After each pass tsd is set to Nothing, so every later file is opened fresh.
            tsd = reportGlobals.tsdDoc

            ' An empty list falls back to FilePath; this adds the entry to the caller's own list.
            If tsdfiles.Count = 0 Then
                tsdfiles.Add(FilePath)
            End If

            For Each f In tsdfiles
                If tsd Is Nothing Then
                    tsd = Nothing
                    Retry.RetryAction(Sub()
                                          tsd = New TSDDocument
                                      End Sub, 5, 100)
                    'We have to open readonly to ensure compatibility with TasWea.
                    If Not tsd.openReadOnly(f) Then
                        ' A failed read-only open aborts the whole load through the outer Catch,
                        ' which shows this message.
                        Throw New Exception(FmtStr("TSDOpenError", f))
                    End If
                End If

                ' The building file the results refer to must open read-only. If it doesn't, the
                ' document is released (the shared one excepted) and loading stops.
                If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(tsd.SimulationData.buildingPath, False) = False Then
                    If tsd IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsd)
                    tsd = Nothing
                    Return False
                End If

                ' The run must cover day 121 through day 273. For example, firstDay 1 and lastDay
                ' 365 pass, while firstDay 130 fails because 130 > 121.
                If tsd.SimulationData.firstDay > 121 Or tsd.SimulationData.lastDay < 273 Then
                    MsgBox("Simulation results do not contain all required days (121 - 273).")
                    If tsd IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsd)
                    tsd = Nothing
                    Return False
                End If


                Dim tsditm As New TSDItem
                ' Slashes are normalised, then the text after the last separator is kept, so
                ' "C:/a/b.tsd" gives "b.tsd".
                tsditm.name = f.Replace("/", "\").Split("\").Last
                model.Add(tsditm)

                Dim i As Integer = 1
                ' Zone data groups are read by 1-based index until the document returns Nothing.
                Do Until tsd.SimulationData.GetZoneDataGroup(i) Is Nothing
                    Dim zdg As ZoneDataGroup = tsd.SimulationData.GetZoneDataGroup(i)

                    Dim group As GroupItem
                    ' Groups are keyed by name, so two groups with the same name merge into one
                    ' GroupItem.
                    If tsditm.groups.ContainsKey(zdg.name) = True Then
                        group = tsditm.groups(zdg.name)
                    Else
                        group = New GroupItem
                        group.name = zdg.name
                        group.tsd = tsditm
                        tsditm.groups.Add(zdg.name, group)
                    End If

                    Dim s As Integer = 1
                    Do Until zdg.GetZoneData(s) Is Nothing
                        Dim z As ZoneData = zdg.GetZoneData(s)
                        Dim zone As ZoneItem
                        ' Zones are keyed by GUID, so a zone listed in several groups is one
                        ' ZoneItem. It is linked both ways to each of those groups.
                        If tsditm.zones.ContainsKey(z.zoneGUID) = True Then
                            zone = tsditm.zones(z.zoneGUID)
                        Else
                            zone = New ZoneItem
                            zone.name = z.name
                            zone.guid = z.zoneGUID
                            zone.tsd = tsditm
                            tsditm.zones.Add(zone.guid, zone)
                        End If

                        'populate the model with zone data
                        If zone.groups.ContainsKey(group.name) = False Then
                            zone.groups.Add(group.name, group)
                        End If

                        If group.zones.ContainsKey(zone.guid) = False Then
                            group.zones.Add(zone.guid, zone)
                        End If
                        s += 1
                    Loop
                    i += 1
                Loop

                ' Building zones not already reached through any group are collected under "<No
                ' Zone Group>". That group joins the document only if it ends up with at least one
                ' zone.
                Dim addtlGroup As New GroupItem
                addtlGroup.name = "<No Zone Group>"
                addtlGroup.tsd = tsditm

                ''Add zones with no zone group to the additional group.
                i = 1
                Do Until tsd.SimulationData.GetBuildingData.GetZoneData(i) Is Nothing
                    Dim z As ZoneData = tsd.SimulationData.GetBuildingData.GetZoneData(i)
                    Dim zone As ZoneItem = Nothing
                    If tsditm.zones.ContainsKey(z.zoneGUID) = False Then
                        zone = New ZoneItem
                        zone.name = z.name
                        zone.guid = z.zoneGUID
                        zone.tsd = tsditm
                        tsditm.zones.Add(zone.guid, zone)
                        'If zone has no group, add it to the additional group.
                        zone.groups.Add(addtlGroup.name, addtlGroup)
                        addtlGroup.zones.Add(zone.guid, zone)
                    End If
                    i += 1
                Loop

                'If there are zones with no group, save the additional group to the model
                If addtlGroup.zones.Count > 0 Then
                    tsditm.groups.Add(addtlGroup.name, addtlGroup)
                End If

                ' Only documents opened here are released; the shared document is left for whoever
                ' owns reportGlobals.tsdDoc.
                If tsd IsNot reportGlobals.tsdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tsd)

                End If
                tsd = Nothing

            Next

            ' Each document gets two separate root nodes. node goes into the zones tree now, and
            ' node2 enters the report tree only when a zone is chosen.
            For Each tsdModel In model
                Dim tree As New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                Dim tree2 As New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                tsdModel.node = tree
                tsdModel.node2 = tree2
                zonesModel.Nodes.Add(tree)

                For Each g In tsdModel.groups.Values
                    ' Group nodes are created once and kept in g.node, so drag and drop can
                    ' re-attach the same node after it was removed for being empty.
                    Dim tree2_1 As New TreeItem(g.name, imgs.Images("zonegroup"), g)
                    g.node = tree2_1
                    tree.Nodes.Add(tree2_1)

                    For Each z In g.zones.Values
                        Dim tree2_2 As New TreeItemZone(z.name, imgs.Images("zone"), z)
                        tree2_1.Nodes.Add(tree2_2)
                    Next
                Next
            Next


            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel

            'Try to load an xml containing information for reports using our format.
            Try
                ' The saved selection comes only from the first file. For "C:\p\x.tsd" the path is
                ' "C:\p\Report XMLs\xDFES.xml".
                Dim index As Integer = tsdfiles.First.Replace("/", "\").LastIndexOf("\")
                Dim tsdfolder As String = tsdfiles.First.Replace("/", "\").Substring(0, index).Insert(index, "\Report XMLs")
                ' Only a lowercase ".tsd" is replaced to form the XML name.
                Dim xmlname As String = tsdfiles.First.Replace("\", "/").Split("/").Last.Replace(".tsd", "DFES.xml")
                If IO.File.Exists(tsdfolder.Insert(tsdfolder.Length, String.Format("\{0}", xmlname))) = True Then

                    Dim sr As StreamReader = New StreamReader(tsdfolder.Insert(tsdfolder.Length, String.Format("\{0}", xmlname)))
                    ' Once deserialized, the saved checkbox states and category are applied.
                    ' Setting chkCeilingFans also fires CeilingFanCheckboxChanged, which shows or
                    ' hides the wind speed column.
                    Dim xs As XmlSerializer = New XmlSerializer(GetType(DFESXMLItem))
                    Dim xmlIn As DFESXMLItem = Nothing
                    Try
                        xmlIn = xs.Deserialize(CType(sr, TextReader))
                    Finally
                        sr.Close()
                    End Try
                    'Saving the items that were selected before.
                    Dim zonedict As New Dictionary(Of String, ZoneItem)
                    For Each z As ZoneItem In xmlIn.DFESZoneItemList
                        zonedict.Add(z.guid, z)
                    Next

                    'Setting saved checkboxes in DFES.
                    cbxDaybydayResults.Checked = xmlIn.DayByDayBreakdown
                    chkPSBP.Checked = xmlIn.PSPB
                    chkWeather.Checked = xmlIn.WeatherDataOutput
                    cmbBuildingCat.SelectedIndex = xmlIn.BC
                    chkCeilingFans.Checked = xmlIn.CustomWindSpeeds


                    Dim z2 As ZoneItem
                    Dim selectedlist As New List(Of ZoneItem)

                    ' Every node in the zones tree is visited. A zone shown under several groups
                    ' is seen several times, and selectedlist keeps it from being added twice. A
                    ' GUID present in two loaded files selects the zone in each file.
                    For Each node As Tree.TreeNodeAdv In tvwZones.AllNodes
                        Dim tmp As ModelItem = CType(node.Tag, TreeItem).ModelItem
                        If tmp.Type = ModelItemType.Zone Then
                            z2 = tmp
                            If zonedict.ContainsKey(z2.guid) = True And selectedlist.Contains(z2) = False Then
                                z2.export = True
                                ' Only the GUID and wind speed are taken from the saved zone; the
                                ' other saved fields are ignored here.
                                z2.WindSpeed = zonedict(z2.guid).WindSpeed
                                selectedlist.Add(z2)
                            End If
                        End If
                    Next

                    ' Each restored zone gets the same move as a drag into the report: its node is
                    ' removed from every group and a new node is added under its document's node2.
                    For Each z3 In selectedlist
                        'Remove the transferred node.
                        For Each g In z3.groups.Values
                            Dim g_pnt As TreeItem = g.node
                            ' The loop walks backwards so a removal cannot shift unvisited
                            ' indexes. It stops after the first node showing this zone.
                            For i = g_pnt.Nodes.Count - 1 To 0 Step -1
                                Dim z_pnt As TreeItem = g_pnt.Nodes(i)
                                If z_pnt.ModelItem Is z3 Then
                                    g_pnt.Nodes.Remove(z_pnt)
                                    Exit For
                                End If
                            Next
                            If g_pnt.Nodes.Count = 0 Then
                                ' An emptied group node leaves its document node but stays
                                ' referenced by g.node, so it can be re-attached later.
                                g_pnt.Parent.Nodes.Remove(g_pnt)
                            End If
                        Next

                        Dim zitem2 As New TreeItemZone(z3.name, imgs.Images("zone"), z3)
                        CType(z3.tsd.node2, TreeItem).Nodes.Add(zitem2)
                        If reportModel.Nodes.Contains(z3.tsd.node2) = False Then reportModel.Nodes.Add(z3.tsd.node2)
                    Next
                End If
            Catch ex As Exception

                MessageBox.Show(RM.GetString("Error_XMLTSD"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            ' Only nodes at level 1 are expanded; deeper ones stay collapsed.
            For Each node As Controls.Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next

            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If

            Return True
        Catch ex As Exception
            ' Releases a document opened by this call if the failure happened before its normal
            ' release.
            If tsd IsNot Nothing AndAlso tsd IsNot reportGlobals.tsdDoc Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(tsd)
            End If
            tsd = Nothing
            MessageBox.Show(ex.Message.ToString, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fails when the report tree has no document node. With ceiling fans on, it warns if any zone
    ''' in every loaded file, chosen or not, has a wind speed above 0.8. For example, a zone at 1.0
    ''' prompts, and answering No cancels. The category is stored only on success.
    ''' </summary>
    Public Function IsValid() As Boolean

        If reportModel.Nodes.Count = 0 Then
            MsgBox("No zones selected for report!")
            Return False
        End If

        If chkCeilingFans.Checked Then
            Dim zoneList As New List(Of ZoneItem)
            model.ForEach(Sub(x) zoneList.AddRange(x.zones.Values))

            If (zoneList.Where(Function(zone) zone.WindSpeed > 0.8)).Count > 0 Then
                Dim convC As New TasUnitClass
                ' The 0.8 threshold is passed through the converter so the message shows it in
                ' display units.
                convC.Init(0.8, 32)
                Dim speedMessage As String = String.Format(RM.GetString("WindSpeedExceeded"), convC.GetDisplayString())

                If MessageBox.Show(speedMessage, RM.GetString("WindSpeedExceededTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                    Return False
                End If
            End If

        End If

        Me.selectedCategory = Me.cmbBuildingCat.SelectedIndex
        Return True
    End Function

    ''' <summary>
    ''' Column 2 is the wind speed column whose header Populate sets.
    ''' </summary>
    Private Sub CeilingFanCheckboxChanged(sender As Object, e As EventArgs) Handles chkCeilingFans.CheckedChanged
        tvwReportZones.Columns(2).IsVisible = chkCeilingFans.Checked
    End Sub

    'Drag and drop stuff for nodecontrol.
    Private Sub tvwZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop

        Dim treenew As New List(Of ZoneItem)

        For Each tsobj As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim m = CType(tsobj.Tag, TreeItem).ModelItem
            Select Case m.Type
                Case ModelItemType.TSD
                    ' Unfiltered, a document node stands for all of its zones, including unchosen
                    ' ones; the export check below skips those. Filtered, only the zones visible
                    ' under it are taken.
                    If txtFilter.Text = "" Then
                        Dim tsd As TSDItem = m
                        For Each z In tsd.zones.Values
                            If treenew.Contains(z) = False Then
                                treenew.Add(z)
                            End If
                        Next
                    Else
                        For Each x As TreeNodeAdv In tsobj.Children
                            Dim y As ZoneItem = CType(CType(x.Tag, TreeItem).ModelItem, ZoneItem)
                            If treenew.Contains(y) = False Then
                                treenew.Add(y)
                            End If
                        Next
                    End If
                Case ModelItemType.Zone
                    Dim z As ZoneItem = m
                    If treenew.Contains(z) = False Then
                        treenew.Add(z)
                    End If
            End Select
        Next

        'Add the items removed from the report back do the Zone treeview.
        For Each z2 In treenew
            ' For each chosen zone, group nodes that were removed are re-attached to the document
            ' node. A new zone node is added under every group the zone belongs to.
            If z2.export = True Then
                Dim remNode As TreeItem = Nothing
                For Each g In z2.groups.Values
                    Dim g_pnt As TreeItem = g.node
                    If Not z2.tsd.node.Nodes.Contains(g_pnt) Then
                        z2.tsd.node.Nodes.Add(g_pnt)
                    End If

                    Dim zitem2 As New TreeItemZone(z2.name, imgs.Images("zone"), z2)
                    g_pnt.Nodes.Add(zitem2)
                Next

                ' The zone's node is looked up in the document's node2, which is the unfiltered
                ' report node even while a filter is shown.
                For Each tmp As TreeItem In z2.tsd.node2.Nodes
                    If tmp.ModelItem Is z2 Then
                        remNode = tmp
                        Exit For
                    End If
                Next

                z2.tsd.node2.Nodes.Remove(remNode)
                z2.export = False
                ' When a document's last zone leaves, its node is removed from the report tree.
                If z2.tsd.node2.Nodes.Count = 0 Then reportModel.Nodes.Remove(z2.tsd.node2)

            End If
        Next

        ' The main models changed while filtered models may be displayed, so the filtered view is
        ' rebuilt to match.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

    End Sub

    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        If dragSource Is tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' A drop on the report tree adds zones. A document node adds all of its zones when unfiltered,
    ''' or only its visible children when filtered. A group node adds all of its zones.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop

        Dim treenew As New List(Of ZoneItem)
        For Each tsobj As TreeNodeAdv In tvwZones.SelectedNodes
            Dim m = CType(tsobj.Tag, TreeItem).ModelItem
            Select Case m.Type

                Case ModelItemType.TSD
                    If txtFilter.Text = "" Then  'ALL
                        Dim tsd As TSDItem = m
                        For Each z In tsd.zones.Values
                            If treenew.Contains(z) = False Then
                                treenew.Add(z)
                            End If
                        Next
                    Else
                        For Each x As TreeNodeAdv In tsobj.Children
                            Dim y As ZoneItem = CType(CType(x.Tag, TreeItem).ModelItem, ZoneItem)
                            If treenew.Contains(y) = False Then
                                treenew.Add(y)
                            End If
                        Next
                    End If

                Case ModelItemType.Group
                    Dim grp As GroupItem = m
                    For Each z In grp.zones.Values
                        If treenew.Contains(z) = False Then
                            treenew.Add(z)
                        End If
                    Next

                Case ModelItemType.Zone
                    Dim z As ZoneItem = m
                    If treenew.Contains(z) = False Then
                        treenew.Add(z)
                    End If
            End Select
        Next

        For Each z In treenew
            ' Zones already exported are skipped, so a zone reached twice or already in the report
            ' gets a single report node.
            If z.export = False Then
                For Each g In z.groups.Values
                    Dim g_pnt As TreeItem = g.node

                    For i = g_pnt.Nodes.Count - 1 To 0 Step -1
                        Dim z_pnt As TreeItem = g_pnt.Nodes(i)
                        If z_pnt.ModelItem Is z Then
                            g_pnt.Nodes.Remove(z_pnt)
                            Exit For
                        End If
                    Next

                    'if the group has no other child nodes, remove it
                    If g_pnt.Nodes.Count = 0 Then
                        g_pnt.Parent.Nodes.Remove(g_pnt)
                    End If

                Next

                ' The new node reads its wind speed from the zone through the TreeItemZone
                ' constructor.
                Dim zitem2 As New TreeItemZone(z.name, imgs.Images("zone"), z)
                z.tsd.node2.Nodes.Add(zitem2)
                z.export = True
                If reportModel.Nodes.Contains(z.tsd.node2) = False Then reportModel.Nodes.Add(z.tsd.node2)
            End If
        Next

        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
        tvwReportZones.ExpandAll()
    End Sub

    Private Sub tvwReportZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwReportZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Empty text puts back the main models and their expansion state; any other text shows freshly
    ''' filtered models.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged

        If txtFilter.Text = "" Then 'Reset to normal.

            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each node As Controls.Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text()))
        End If
    End Sub

    ''' <summary>
    ''' Regex.Escape makes the text a literal, case-insensitive substring, so "off" matches "Office
    ''' 1". Zones come back in model order, once for each document they belong to.
    ''' </summary>
    Function filterUsingString(str As String) As Microsoft.VisualBasic.Collection
        Dim s As String = str
        Dim foundNodes As New Microsoft.VisualBasic.Collection

        For Each tsditm In model
            For Each z In tsditm.zones.Values
                Dim reg As New Regex(Regex.Escape(s), RegexOptions.IgnoreCase)
                If reg.IsMatch(z.name) = True Then foundNodes.Add(z)
            Next
        Next

        Return foundNodes
    End Function

    ''' <summary>
    ''' Every document gets a root in both filtered trees, even with no matching zones. Each
    ''' matching zone goes to the report side when exported, and to the zones side otherwise.
    ''' </summary>
    Sub filterTreeView(foundZoneNodes As Microsoft.VisualBasic.Collection)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        'zonesModel stores everything, while reportModel stores the selected nodes.
        'When filtering, we create another model based on the two to avoid losing the model items.

        For Each tsditm In model
            Dim tree As New TreeItem(tsditm.name, imgs.Images("TSDDoc"), tsditm)
            Dim tree2 As New TreeItem(tsditm.name, imgs.Images("TSDDoc"), tsditm)

            For Each fzn In foundZoneNodes
                Dim z As ZoneItem = fzn
                Dim zitem As New TreeItemZone(z.name, imgs.Images("Zone"), z)
                ' Zones are matched to their own document by reference, not by file name.
                If z.tsd Is tsditm Then
                    If z.export = True Then
                        tree2.Nodes.Add(zitem)
                    Else
                        tree.Nodes.Add(zitem)
                    End If
                End If
            Next

            filteredReportModel.Nodes.Add(tree2)
            filteredZonesModel.Nodes.Add(tree)

        Next

        ' A tree switches to its filtered model only when its main model has nodes, so an empty
        ' report tree keeps showing reportModel.
        If zonesModel.Nodes.Count > 0 Then tvwZones.Model = filteredZonesModel
        If reportModel.Nodes.Count > 0 Then tvwReportZones.Model = filteredReportModel
        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub

    ''' <summary>
    ''' The wind speed menu opens only on a right click, with ceiling fans on and at least one node
    ''' selected.
    ''' </summary>
    Private Sub tvZonesRightClickHandler(sender As Object, e As MouseEventArgs) Handles tvwReportZones.MouseClick
        If e.Button = MouseButtons.Right Then
            If chkCeilingFans.Checked Then
                If tvwReportZones.SelectedNodes.Count <> 0 Then
                    cmsWindSpeed.Show(System.Windows.Forms.Cursor.Position)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog value goes through the WindSpeed setter, so it is clamped and converted. Document
    ''' nodes are skipped because their Tag is not a TreeItemZone.
    ''' </summary>
    Private Sub SetWindSpeedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetWindSpeedToolStripMenuItem.Click
        Dim editWind As New frmSetWindSpeed()

        If editWind.ShowDialog() = DialogResult.OK Then

            For Each z In tvwReportZones.SelectedNodes
                If TypeOf (z.Tag) Is TreeItemZone Then
                    CType(z.Tag, TreeItemZone).WindSpeed = editWind.LastValidValue
                End If
            Next
        End If
    End Sub

    'Pulled from the Tree.Extras Example
    Public Class TreeItem
        Inherits Node
        ''' <summary>
        ''' The model object shown by this node; drag, drop, filtering and restoring all move from
        ''' node to model through it.
        ''' </summary>
        Public ModelItem As ModelItem

        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            Me.Text = name
            Me.Image = img
            Me.ModelItem = item
        End Sub

    End Class

    ''' <summary>
    ''' Zone node that shows the zone's wind speed in display units and writes edits back to the
    ''' ZoneItem.
    ''' </summary>
    Public Class TreeItemZone
        Inherits TreeItem

        ''' <summary>
        ''' Wind speed in SI units, taken from the zone when the node is built.
        ''' </summary>
        Private WindSpeedField As Single = 0.1
        Private conv As New TasUnitClass

        Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            MyBase.New(name, img, item)
            Dim zone As ZoneItem = CType(item, ZoneItem)
            ' The converter holds the zone's SI wind speed with the same unit code the column
            ' header uses.
            conv.Init(zone.WindSpeed, 32)
            Me.WindSpeedField = zone.WindSpeed
        End Sub

        ''' <summary>
        ''' The getter returns the display-unit value rounded to 5 decimals. The setter ignores text
        ''' that doesn't parse and stores valid values in the ZoneItem, so IsValid and the saved XML
        ''' see them.
        ''' </summary>
        Public Property WindSpeed As String
            Get
                Return Round(conv.GetDisplayVal(), 5)
            End Get
            Set(value As String)

                Dim temp As Double
                If Double.TryParse(value, temp) Then
                    ' The clamp to 0.1 through 10 is applied before conversion, so the range is in
                    ' display units. For example, "12" is stored as 10 converted to SI.
                    If temp < 0.1 Then temp = 0.1
                    If temp > 10 Then temp = 10
                    conv.SetDisplayVal(temp)
                    Me.WindSpeedField = conv.GetSIVal()
                    CType(Me.ModelItem, ZoneItem).WindSpeed = Me.WindSpeedField
                End If

            End Set

        End Property

        ''' <summary>
        ''' Unit text for the wind speed, taken from the same converter.
        ''' </summary>
        Public ReadOnly Property WindSpeedUnit As String
            Get
                Return conv.GetUnitString()
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Base for every tree payload; the drag and drop handlers branch on Type. Name is serialized
    ''' as the "Name" element.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")>
        Public name As String

        Public Overridable ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One loaded file. node sits in the zones tree and node2 in the report tree; groups are keyed
    ''' by name and zones by GUID.
    ''' </summary>
    Public Class TSDItem
        Inherits ModelItem
        Public node As TreeItem
        Public node2 As TreeItem
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Zone group of one file; node is kept so the same tree node can be removed and re-attached.
    ''' </summary>
    Public Class GroupItem
        Inherits ModelItem
        Public node As TreeItem
        Public tsd As TSDItem
        ''' <summary>
        ''' Zones keyed by GUID; the same ZoneItem objects appear in the document's zones
        ''' dictionary.
        ''' </summary>
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Zone shared by every group it belongs to. The tsd and groups back references are excluded
    ''' from XML, so only the plain fields are serialized.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem

        <XmlElement("GUID")>
        Public guid As String
        <XmlIgnore>
        Public tsd As TSDItem
        <XmlIgnore>
        Public groups As New Dictionary(Of String, GroupItem)
        <XmlElement("Factor")>
        Public factor As Integer = 1
        <XmlElement("Export")>
        Public export As Boolean

        <XmlElement("WindSpeed")>
        Public WindSpeed As Single = 0.1

        <XmlIgnore>
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class

    ''' <summary>
    ''' TSD is also the base class's default Type.
    ''' </summary>
    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

End Class
