' Builds a two-tree picker in which the user moves zones from TSD result files into a report list.
' Populate opens each TSD and its TBD building read-only and rejects files that fail the calendar,
' weather-year or day-range checks. It collects groups and zones into the model list, linking each
' zone to its file and groups, builds the zones tree, and moves zones named in a saved XML list
' straight into the report tree. Drag-and-drop handlers move zones between the trees by flipping
' each ZoneItem's export flag and moving its nodes. A text filter swaps both views onto rebuilt
' flat copies that must be rebuilt after every move.
Imports TSD
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree
Imports System.Xml.Serialization
Imports TBD
Imports System.IO
Imports FileAccess = CYDAFEN.Controls.FileAccess

Public Class pnlBB101
    ''' <summary>
    ''' Tree node that carries its model item, so handlers can get from a selected TreeNodeAdv
    ''' (through its Tag) back to the file, group or zone it shows.
    ''' </summary>
    Public Class TreeItem
        Inherits Node

        Public ModelItem As ModelItem

        Public Sub New(name As String, img As Image, item As ModelItem)

            Me.Text = name
            Me.Image = img
            ModelItem = item
        End Sub

    End Class
    ''' <summary>
    ''' Base of the three model kinds; the Type property lets handlers switch on kind before
    ''' casting, and the base value is TSD.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")>
        Public name As String

        Overridable ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One per opened file; node sits in the zones tree and node2 in the report tree, and node2 is
    ''' only attached to the report model while it holds at least one zone.
    ''' </summary>
    Public Class TSDItem
        Inherits ModelItem

        Public node As TreeItem
        Public node2 As TreeItem '2nd node for report model
        ''' <summary>
        ''' Groups are keyed by name and zones by GUID, so same-named groups in one file merge into
        ''' one entry.
        ''' </summary>
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)

        Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A group's zones dictionary is keyed by zone GUID and mirrors each zone's groups dictionary,
    ''' so the link is kept from both sides.
    ''' </summary>
    Public Class GroupItem
        Inherits ModelItem

        Public node As TreeItem
        Public tsd As TSDItem
        Public zones As New Dictionary(Of String, ZoneItem)
        Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The fields serialized to XML are the name, GUID, factor and export flag; the file and group
    ''' links are left out.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem
        <XmlElement("GUID")>
        Public guid As String

        <XmlIgnore>
        Public tsd As TSDItem
        <XmlIgnore>
        Public groups As New Dictionary(Of String, GroupItem)
        ''' <summary>
        ''' Defaults to 1 when a zone is built from file data.
        ''' </summary>
        <XmlElement("Factor")>
        Public factor As Integer = 1
        ''' <summary>
        ''' True while the zone sits in the report tree; the drop handlers test it to skip zones
        ''' already on the target side.
        ''' </summary>
        <XmlElement("Export")>
        Public export As Boolean

        <XmlIgnore>
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class

    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

    Public model As List(Of TSDItem) = New List(Of TSDItem)
    Dim zonesModel As TreeModel = New TreeModel 'Tree Model for Zones Tree View
    Dim reportModel As TreeModel = New TreeModel 'Tree Model for Report Tree View
    Dim filteredZonesModel As TreeModel = New TreeModel 'Tree Model for filtered Zones Tree View
    Dim filteredReportModel As TreeModel = New TreeModel 'Tree Model for filtered Report Tree View
    ''' <summary>
    ''' Set only for the span of a drag started from one of the trees; the DragOver handlers grant
    ''' Move only when the drag came from the other tree, so dragging within one tree has no effect.
    ''' </summary>
    Dim dragSource As TreeViewAdv

    Sub New()

        InitializeComponent()

        'Set the captions

        lblTSDZones.Text = reportGlobals.RM.GetString("pnlBB101_lblTSDZones")
        grpZones.Text = reportGlobals.RM.GetString("pnlBB101_grpZones")
        grpReportZones.Text = reportGlobals.RM.GetString("pnlBB101_grpReportZones")
        lblFilter.Text = reportGlobals.RM.GetString("pnlBB101_lblFilter")

    End Sub

    ''' <summary>
    ''' Returns False, after a message, when a file fails a check, the saved settings can't be read,
    ''' or anything throws; on success both trees are rebuilt from scratch, since the model and both
    ''' tree models are cleared first.
    ''' </summary>
    Public Function Populate(tsdfiles As List(Of String)) As Boolean

        Dim tsdDoc As TSDDocument
        Dim tbdDoc As TBDDocument
        Try

            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()
            tbdDoc = Nothing
            ' Starting from the shared document means the first file reuses it when it is already
            ' open; later files always open their own, because tsdDoc is reset to Nothing at the
            ' end of each pass.
            tsdDoc = reportGlobals.tsdDoc

            ' With an empty list the shared file path is added to the caller's own list.
            If tsdfiles.Count = 0 Then
                tsdfiles.Add(reportGlobals.FilePath)
            End If

            For Each tsdfile In tsdfiles
                If tsdDoc Is Nothing Then

                    'open the TSD
                    tsdDoc = Nothing
                    ' Construction of the document object is retried 5 times with 100 as the delay
                    ' argument.
                    Retry.RetryAction(Sub()
                                          tsdDoc = New TSDDocument
                                      End Sub, 5, 100)
                    If Not tsdDoc.openReadOnly(tsdfile) Then
                        FileAccess.ClearCOMObject(tsdDoc)
                        tsdDoc = Nothing
                        Throw New Exception(reportGlobals.FmtStr("TSDOpenError", tsdfile))
                    End If
                End If

                ' check TBD location
                If Dir(tsdDoc.SimulationData.buildingPath) = "" Then
                    MsgBox("The TBD file associated with this TSD has been moved or deleted.")
                    ' The shared document is never released here; only documents this method
                    ' opened are released.
                    If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If
                ' check TBD open
                If FileAccess.IsFileOpenReadOnly(tsdDoc.SimulationData.buildingPath) Then
                    MsgBox("The TBD file associated with this TSD is already open.")
                    If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If

                ' open the TBD
                tbdDoc = Nothing
                Retry.RetryAction(Sub()
                                      tbdDoc = New TBDDocument
                                  End Sub, 5, 100)
                tbdDoc.openReadOnly(tsdDoc.SimulationData.buildingPath)

                ' check building calendar
                If tbdDoc.Building.GetCalendar.name.ToLower <> "standard" Then
                    MsgBox("Selected file does not use the 'standard' calendar")
                    FileAccess.ClearCOMObject(tbdDoc)
                    tbdDoc = Nothing
                    If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If
                If Not tbdDoc.Building.GetWeatherYear.name.EndsWith("TRY") Then
                    MsgBox("Selected file does not use a 'TRY' weather year")
                    FileAccess.ClearCOMObject(tbdDoc)
                    tbdDoc = Nothing
                    If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If

                ' check tsd simulation schedule
                FileAccess.ClearCOMObject(tbdDoc)
                tbdDoc = Nothing
                ' Results must cover every day from 121 to 273: a run of days 1-365 passes, while
                ' 130-300 fails because firstDay is above 121.
                If (tsdDoc.SimulationData).firstDay > 121 Or (tsdDoc.SimulationData).lastDay < 273 Then
                    MsgBox("Simulation results do not contain all required days (121 - 273).")
                    If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
                    Return False
                End If

                ' now we have the tsd
                Dim tsdEntry As TSDItem = New TSDItem
                ' Only the file name is kept, for the tree labels. "C:/proj/b.tsd" becomes "b.tsd".
                tsdEntry.name = tsdfile.Replace("/", "\").Split("\"c).Last
                model.Add(tsdEntry)

                ' groups
                Dim index = 1
                ' Groups are read from index 1 upward until the first index that returns Nothing.
                While Not tsdDoc.SimulationData.GetZoneDataGroup(index) Is Nothing

                    Dim zdg As ZoneDataGroup = tsdDoc.SimulationData.GetZoneDataGroup(index)
                    Dim groupEntry As GroupItem
                    If tsdEntry.groups.ContainsKey(zdg.name) Then
                        groupEntry = tsdEntry.groups.Item(zdg.name)
                    Else
                        groupEntry = New GroupItem
                        groupEntry.name = zdg.name
                        groupEntry.tsd = tsdEntry
                        tsdEntry.groups.Add(zdg.name, groupEntry)
                    End If

                    ' zones
                    Dim index2 = 1
                    While Not zdg.GetZoneData(index2) Is Nothing

                        Dim zd As ZoneData = zdg.GetZoneData(index2)
                        Dim zoneEntry As ZoneItem
                        ' A zone found in several groups gets one ZoneItem, shared by each of
                        ' those groups.
                        If tsdEntry.zones.ContainsKey(zd.zoneGUID) Then
                            zoneEntry = tsdEntry.zones.Item(zd.zoneGUID)
                        Else
                            zoneEntry = New ZoneItem
                            zoneEntry.name = zd.name
                            zoneEntry.guid = zd.zoneGUID
                            zoneEntry.tsd = tsdEntry
                            tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        End If

                        ' Both checks guard against the same zone appearing twice in one group.
                        If Not zoneEntry.groups.ContainsKey(groupEntry.name) Then
                            zoneEntry.groups.Add(groupEntry.name, groupEntry)
                        End If
                        If Not groupEntry.zones.ContainsKey(zoneEntry.guid) Then
                            groupEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        End If

                        index2 += 1
                    End While

                    index += 1
                End While

                'now zones without a zone group
                Dim noGroupItem As New GroupItem
                noGroupItem.name = "<No Zone Group>"
                noGroupItem.tsd = tsdEntry
                index = 1
                While Not tsdDoc.SimulationData.GetBuildingData.GetZoneData(index) Is Nothing
                    Dim zd As ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(index)
                    Dim zoneEntry As ZoneItem = Nothing

                    If Not tsdEntry.zones.ContainsKey(zd.zoneGUID) Then
                        zoneEntry = New ZoneItem
                        zoneEntry.name = zd.name
                        zoneEntry.guid = zd.zoneGUID
                        zoneEntry.tsd = tsdEntry
                        tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        zoneEntry.groups.Add(noGroupItem.name, noGroupItem)
                        noGroupItem.zones.Add(zoneEntry.guid, zoneEntry)
                    End If

                    index += 1
                End While
                If noGroupItem.zones.Count > 0 Then
                    tsdEntry.groups.Add(noGroupItem.name, noGroupItem)
                End If

                If tsdDoc IsNot reportGlobals.tsdDoc Then
                    FileAccess.ClearCOMObject(tsdDoc)
                End If
                tsdDoc = Nothing

            Next

            ' build tree
            For Each tsdEntry As TSDItem In model
                Dim tsdNode As TreeItem = New TreeItem(tsdEntry.name, imgs.Images.Item("tsddoc"), tsdEntry)
                Dim tsdNode2 As TreeItem = New TreeItem(tsdEntry.name, imgs.Images.Item("tsddoc"), tsdEntry)
                tsdEntry.node = tsdNode
                tsdEntry.node2 = tsdNode2
                zonesModel.Nodes.Add(tsdNode)

                For Each groupEntry As GroupItem In tsdEntry.groups.Values
                    Dim groupNode As TreeItem = New TreeItem(groupEntry.name, imgs.Images.Item("zonegroup"), groupEntry)
                    groupEntry.node = groupNode
                    tsdNode.Nodes.Add(groupNode)

                    For Each zoneEntry As ZoneItem In groupEntry.zones.Values
                        Dim treeitem3 As TreeItem = New TreeItem(zoneEntry.name, imgs.Images.Item("zone"), zoneEntry)
                        groupNode.Nodes.Add(treeitem3)
                    Next
                Next
            Next
            ' set model
            Me.tvwZones.Model = zonesModel
            Me.tvwReportZones.Model = reportModel

            ' Saved settings are looked up beside the first file: for "C:\proj\b.tsd" the path is
            ' "C:\proj" and the list is read from "C:\proj\Report XMLs\bBB101.xml".
            Try
                'Import the settings to the dialog
                Dim findcharacter As Integer = tsdfiles.First.Replace("/", "\").LastIndexOf("\")
                Dim tsdpath = tsdfiles.First.Replace("/", "\").Substring(0, findcharacter)
                Dim XMLpath = tsdpath.Insert(findcharacter, ("\Report XMLs"))
                Dim tsdname = tsdfiles.First.Replace("\", "/").Split("/"c).LastOrDefault.Replace(".tsd", "BB101.xml")

                'Move the zones saved in the XML file to the report list
                If File.Exists(XMLpath.Insert(XMLpath.Length, "\" + tsdname)) Then
                    Dim fileReader As StreamReader = New StreamReader(XMLpath.Insert(XMLpath.Length, "\" + tsdname))
                    Dim ser As XmlSerializer = New XmlSerializer(GetType(BB101ZoneItemXmlList))
                    Dim reader As BB101ZoneItemXmlList
                    Try
                        reader = DirectCast(ser.Deserialize(fileReader), BB101ZoneItemXmlList)
                    Finally
                        fileReader.Close()
                    End Try

                    ' Saved zones are matched to loaded zones by GUID only; a GUID repeated in the
                    ' XML makes Add throw, which lands in the catch below and fails Populate.
                    Dim zoneitemTSD As Dictionary(Of String, pnlBB101.ZoneItem) = New Dictionary(Of String, pnlBB101.ZoneItem)()

                    For Each itm As pnlBB101.ZoneItem In reader.xmldatalist
                        zoneitemTSD.Add(itm.guid, itm)
                    Next

                    Dim zoneitemstoremove As List(Of pnlBB101.ZoneItem) = New List(Of pnlBB101.ZoneItem)

                    ' The list stops a zone shown under several groups from being collected more
                    ' than once.
                    For Each treeNode As TreeNodeAdv In tvwZones.AllNodes

                        Dim NodeItem As ModelItem = DirectCast(DirectCast(treeNode.Tag, pnlBB101.TreeItem).ModelItem, ModelItem)
                        If NodeItem.Type = ModelItemType.Zone Then
                            Dim Zone As ZoneItem = DirectCast(NodeItem, pnlBB101.ZoneItem)
                            If (zoneitemTSD.ContainsKey(Zone.guid) And Not zoneitemstoremove.Contains(Zone)) Then
                                Zone.export = True
                                zoneitemstoremove.Add(Zone)
                            End If
                        End If
                    Next

                    ' Each saved zone is moved as a drop would move it: its node is taken out of
                    ' every group, a group left empty is removed from its file node, and a new
                    ' node goes under the file's report node.
                    For Each Zone As pnlBB101.ZoneItem In zoneitemstoremove
                        For Each group As GroupItem In Zone.groups.Values
                            ' Walking backward keeps the indices of unvisited nodes valid after a
                            ' removal.
                            For i = (group.node.Nodes.Count - 1) To 0 Step -1
                                If DirectCast(group.node.Nodes(i), pnlBB101.TreeItem).ModelItem Is Zone Then
                                    group.node.Nodes.Remove(group.node.Nodes(i))
                                    Exit For
                                End If
                            Next
                            If group.node.Nodes.Count = 0 Then
                                group.node.Parent.Nodes.Remove(group.node)
                            End If
                        Next
                        Dim toParent As pnlBB101.TreeItem = New pnlBB101.TreeItem(Zone.name, imgs.Images.Item("zone"), Zone)

                        Zone.tsd.node2.Nodes.Add(toParent)
                        If Not reportModel.Nodes.Contains(Zone.tsd.node2) Then
                            reportModel.Nodes.Add(Zone.tsd.node2)
                        End If
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(reportGlobals.RM.GetString("Error_XMLTSD"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            ' expand first all level 1 nodes in zones tree view
            For Each treeNodeAdv1 As TreeNodeAdv In tvwZones.AllNodes
                If treeNodeAdv1.Level = 1 Then
                    treeNodeAdv1.IsExpanded = True
                End If
            Next

            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If

            Return True

        Catch ex As Exception
            FileAccess.ClearCOMObject(tbdDoc)
            If tsdDoc IsNot reportGlobals.tsdDoc Then FileAccess.ClearCOMObject(tsdDoc)
            MessageBox.Show(ex.Message.ToString, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The report tree only holds a file node while that node has a zone under it, so any node here
    ''' means at least one zone was chosen.
    ''' </summary>
    Public Function IsValid() As Boolean

        If reportModel.Nodes.Count = 0 Then
            MsgBox("No zones selected for report!")
            Return False
        End If

        Return True

    End Function

#Region "drag and drop"

    ''' <summary>
    ''' The zones moved are read from the report tree's selection, not from the drag data, and zones
    ''' not marked export are skipped further down.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop
        ' drop on zones tree view
        Dim selectedZones As List(Of pnlBB101.ZoneItem) = New List(Of pnlBB101.ZoneItem)

        ' get all zones selected
        For Each selectedNode As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim selectedItem As ModelItem = DirectCast(DirectCast(selectedNode.Tag, TreeItem).ModelItem, ModelItem)
            Select Case selectedItem.Type
                Case ModelItemType.TSD
                    ' Unfiltered, a file node stands for all of its zones; filtered, the file node
                    ' only has matching zones as children, so only those are taken.
                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = DirectCast(selectedItem, TSDItem)
                        For Each item In tsdEntry.zones.Values
                            If Not selectedZones.Contains(item) Then selectedZones.Add(item)
                        Next
                    Else
                        For Each treenodeadv1 As TreeNodeAdv In selectedNode.Children
                            Dim item As pnlBB101.ZoneItem = DirectCast(DirectCast(DirectCast(treenodeadv1, TreeNodeAdv).Tag, pnlBB101.TreeItem).ModelItem, pnlBB101.ZoneItem)
                            If Not selectedZones.Contains(item) Then selectedZones.Add(item)
                        Next
                    End If
                Case ModelItemType.Zone
                    Dim item As ZoneItem = DirectCast(selectedItem, ZoneItem)
                    If Not selectedZones.Contains(item) Then selectedZones.Add(item)
            End Select
        Next

        ' now move zones back to zones tree view
        For Each zones In selectedZones
            ' A zone's group node may have been removed when its last zone left, so it is
            ' re-attached to the file node before a new zone node is added under it.
            If zones.export Then
                For Each grp As GroupItem In zones.groups.Values
                    If Not zones.tsd.node.Nodes.Contains(grp.node) Then
                        zones.tsd.node.Nodes.Add(grp.node)
                    End If
                    Dim toParent As pnlBB101.TreeItem = New pnlBB101.TreeItem(zones.name, imgs.Images.Item("zone"), zones)
                    grp.node.Nodes.Add(toParent)
                Next


                ' move from report list
                Dim removeItem As TreeItem = Nothing
                For Each reportNode As Node In zones.tsd.node2.Nodes
                    Dim treeitem3 As TreeItem = DirectCast(reportNode, TreeItem)
                    If treeitem3.ModelItem Is zones Then
                        removeItem = treeitem3
                        Exit For
                    End If
                Next

                ' When the file's report node is left empty it is dropped from the report model,
                ' which keeps the rule IsValid relies on.
                zones.tsd.node2.Nodes.Remove(removeItem)
                zones.export = False
                If zones.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(zones.tsd.node2)
                End If
            End If
        Next

        ' Filtered views are copies built from the model, so they must be rebuilt to show the
        ' move.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        If dragSource Is tvwReportZones Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub tvwZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
    ''' <summary>
    ''' Mirrors the drop on the zones tree, but also takes group nodes, which exist only in the
    ''' zones tree, and skips zones already exported.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop
        ' drop on report zones tree view
        Dim zoneItemNewList As List(Of pnlBB101.ZoneItem) = New List(Of pnlBB101.ZoneItem)

        ' get all zones selected
        For Each selectedNode As TreeNodeAdv In tvwZones.SelectedNodes
            Dim selectedItem As ModelItem = DirectCast(DirectCast(selectedNode.Tag, TreeItem).ModelItem, ModelItem)
            Select Case selectedItem.Type
                Case ModelItemType.TSD

                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = DirectCast(selectedItem, TSDItem)
                        For Each zone In tsdEntry.zones.Values
                            If Not zoneItemNewList.Contains(zone) Then zoneItemNewList.Add(zone)
                        Next
                    Else
                        For Each treenodeadv1 As TreeNodeAdv In selectedNode.Children
                            Dim zone As pnlBB101.ZoneItem = DirectCast(DirectCast(DirectCast(treenodeadv1, TreeNodeAdv).Tag, pnlBB101.TreeItem).ModelItem, pnlBB101.ZoneItem)
                            If Not zoneItemNewList.Contains(zone) Then zoneItemNewList.Add(zone)
                        Next
                    End If

                Case ModelItemType.Group
                    Dim groupEntry As GroupItem = DirectCast(selectedItem, GroupItem)
                    For Each zone In groupEntry.zones.Values
                        If Not zoneItemNewList.Contains(zone) Then zoneItemNewList.Add(zone)
                    Next

                Case ModelItemType.Zone
                    Dim ZoneItem1 As ZoneItem = DirectCast(selectedItem, ZoneItem)
                    If Not zoneItemNewList.Contains(ZoneItem1) Then zoneItemNewList.Add(ZoneItem1)

            End Select
        Next

        ' now move zones to report model
        For Each newZone In zoneItemNewList
            If Not newZone.export Then

                'new node in the report zones
                For Each groupEntry In newZone.groups.Values
                    ' A zone has one node under each of its groups; each is removed, and a group
                    ' left empty is detached from its file node.
                    For i = (groupEntry.node.Nodes.Count - 1) To 0 Step -1
                        If DirectCast(groupEntry.node.Nodes(i), pnlBB101.TreeItem).ModelItem Is newZone Then
                            groupEntry.node.Nodes.Remove(groupEntry.node.Nodes(i))
                            Exit For
                        End If
                    Next
                    If groupEntry.node.Nodes.Count = 0 Then
                        groupEntry.node.Parent.Nodes.Remove(groupEntry.node)
                    End If
                Next

                Dim toParent As pnlBB101.TreeItem = New pnlBB101.TreeItem(newZone.name, imgs.Images.Item("zone"), newZone)
                newZone.tsd.node2.Nodes.Add(toParent)
                newZone.export = True
                If Not reportModel.Nodes.Contains(newZone.tsd.node2) Then
                    reportModel.Nodes.Add(newZone.tsd.node2)
                End If
            End If
        Next

        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
        tvwReportZones.ExpandAll()
    End Sub

    Private Sub tvwReportZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub tvwReportZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Clearing the text restores the full models and the default expansion; any other text
    ''' rebuilds the filtered views.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged

        If txtFilter.Text = "" Then
            Me.tvwZones.Model = zonesModel
            Me.tvwReportZones.Model = reportModel

            Me.tvwReportZones.ExpandAll()

            For Each treeNodeAdv1 As TreeNodeAdv In tvwZones.AllNodes
                If treeNodeAdv1.Level = 1 Then
                    treeNodeAdv1.IsExpanded = True
                End If
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

    End Sub

    ''' <summary>
    ''' The filter text is escaped, so it matches as a literal, case-insensitive substring: "a.b"
    ''' matches "Room a.b" but not "axb". The result is a Collection of ZoneItem objects in model
    ''' order.
    ''' </summary>
    Function filterUsingString(ByVal str As String) As Collection
        Dim filterString As String = str
        Dim foundZoneNodes As New Collection

        For Each tsdEntry In model
            For Each zoneEntry In tsdEntry.zones.Values
                'We want to use case insensitive mathching for Filters
                Dim match As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(filterString), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If match.IsMatch(zoneEntry.name) Then
                    foundZoneNodes.Add(zoneEntry, Nothing, Nothing, Nothing)
                End If
            Next
        Next

        Return foundZoneNodes
    End Function

    ''' <summary>
    ''' The filtered trees are flat, with file nodes and matching zones but no group level, and
    ''' every file gets a node even when none of its zones match. The new nodes are not stored in
    ''' node or node2, so the main models stay untouched.
    ''' </summary>
    Sub filterTreeView(ByVal foundZoneNodes As Collection)

        'Clear the Filtered Model
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        'Add the filtered nodes to the appropriate Filtered Model
        For Each tsdEntry As TSDItem In model
            Dim ParentTSD As TreeItem = New TreeItem(tsdEntry.name, imgs.Images.Item("TSDDoc"), tsdEntry)
            Dim ParentTSD2 As TreeItem = New TreeItem(tsdEntry.name, imgs.Images.Item("TSDDoc"), tsdEntry)

            For Each itm In foundZoneNodes
                Dim zone As ZoneItem = DirectCast(itm, ZoneItem)
                Dim ZoneNode As TreeItem = New TreeItem(zone.name, imgs.Images.Item("Zone"), zone)

                ' Zones are assigned to a file node by reference, not by file name.
                If zone.tsd Is tsdEntry Then
                    ' The export flag decides which of the two filtered trees shows the zone.
                    If zone.export = True Then
                        ParentTSD2.Nodes.Add(ZoneNode)
                    Else
                        ParentTSD.Nodes.Add(ZoneNode)
                    End If
                End If
            Next

            filteredReportModel.Nodes.Add(ParentTSD2)
            filteredZonesModel.Nodes.Add(ParentTSD)
        Next

        ' A view is only switched to its filtered copy when its main model has nodes; otherwise it
        ' keeps showing the main model.
        If zonesModel.Nodes.Count > 0 Then
            Me.tvwZones.Model = filteredZonesModel
        End If

        If reportModel.Nodes.Count > 0 Then
            Me.tvwReportZones.Model = filteredReportModel
        End If

        Me.tvwZones.ExpandAll()
        Me.tvwReportZones.ExpandAll()

    End Sub
End Class
