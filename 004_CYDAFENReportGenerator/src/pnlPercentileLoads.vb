' Builds the zone selection and options for a percentile-loads report. Populate reads each
' simulation file into a model of TSDItem, GroupItem and ZoneItem objects, then builds two trees
' from it: tvwZones lists available zones under their groups, and tvwReportZones lists chosen
' zones directly under each file. Dragging between the trees moves zones by flipping
' ZoneItem.export and moving nodes. A text filter swaps in rebuilt flat copies of both trees. A
' saved selection next to the first file is reapplied at load, and isValid packs the day range,
' parameter and selection into args.
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.ReportGenerator.reportGlobals
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text.RegularExpressions
Imports CYDAFEN.Controls

Public Class pnlPercentileLoads
    ''' <summary>
    ''' Tree node that carries a back-reference to its model object; several nodes, in either tree
    ''' or in the filtered copies, can point at the same ModelItem, so handlers compare ModelItem by
    ''' reference rather than comparing nodes.
    ''' </summary>
    Public Class TreeItem
        Inherits Node
        ''' <summary>
        ''' Read through node Tag casts in the drag and restore code to find the file, group or zone
        ''' a node stands for.
        ''' </summary>
        Public ModelItem As ModelItem
        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            Text = name
            Image = img
            ModelItem = item
        End Sub
    End Class
    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum
    ''' <summary>
    ''' Base of the model; handlers switch on Type instead of testing the runtime class. Name is the
    ''' only field the base serializes.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")>
        Public name As String
        Public Overridable ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class
    Public Class TSDItem
        Inherits ModelItem
        ''' <summary>
        ''' Node in the available-zones tree; its children are group nodes, or zone nodes directly
        ''' when the filter is active.
        ''' </summary>
        Public node As TreeItem
        ''' <summary>
        ''' Second node for the same file in the report tree; zones are added here flat, and the
        ''' node is put in reportModel only while it has children.
        ''' </summary>
        Public node2 As TreeItem
        ''' <summary>
        ''' Keyed by group name, so two groups read with the same name merge into one entry.
        ''' </summary>
        Public groups As Dictionary(Of String, GroupItem)
        ''' <summary>
        ''' Keyed by zone GUID; holds every zone of the file once, however many groups it is in.
        ''' </summary>
        Public zones As Dictionary(Of String, ZoneItem)
        Public filepath As String
        Public Sub New()
            groups = New Dictionary(Of String, GroupItem)
            zones = New Dictionary(Of String, ZoneItem)
        End Sub
        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class
    Public Class GroupItem
        Inherits ModelItem
        Public node As TreeItem
        Public tsd As TSDItem
        ''' <summary>
        ''' Keyed by zone GUID, the same ZoneItem objects held in the file's zones dictionary.
        ''' </summary>
        Public zones As Dictionary(Of String, ZoneItem)
        Public Sub New()
            zones = New Dictionary(Of String, ZoneItem)
        End Sub
        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Only Name, GUID and Export are serialized, so a saved selection can be matched to freshly
    ''' read zones by GUID alone; the file and group links are rebuilt by Populate.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem
        <XmlIgnore()>
        Public number As Integer
        <XmlElement("GUID")>
        Public guid As String
        <XmlIgnore()>
        Public tsd As TSDItem
        ''' <summary>
        ''' Shares its GroupItem objects with the file; a zone in two groups has one ZoneItem and a
        ''' node under each group node.
        ''' </summary>
        <XmlIgnore()>
        Public groups As Dictionary(Of String, GroupItem)
        ''' <summary>
        ''' True while the zone sits in the report tree; both drop handlers and the filter use it to
        ''' decide which side the zone belongs to.
        ''' </summary>
        <XmlElement("Export")>
        Public export As Boolean
        Public Sub New()
            groups = New Dictionary(Of String, GroupItem)
        End Sub
        <XmlIgnore()>
        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Returns False after showing a message on any failure. It must run before the drag handlers,
    ''' the filter or isValid, since they all rely on model, the node links and tsdStartDay and
    ''' tsdEndDay set here.
    ''' </summary>
    Public Function Populate(ByVal tsdfiles As List(Of String)) As Boolean
        Dim tsdDocument As TSD.TSDDocument = Nothing
        Try
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()
            ' A document already held in tsdDoc is used for the first file in the list; it is
            ' never released here, while documents opened in the loop are.
            tsdDocument = tsdDoc
            If tsdfiles.Count = 0 Then
                ' An empty list is replaced by reportGlobals.FilePath, and the caller's list is
                ' changed as well.
                tsdfiles.Add(reportGlobals.FilePath)
            End If
            For Each tsdPath As String In tsdfiles
                If tsdDocument Is Nothing Then
                    tsdDocument = Nothing
                    ' The document object is created through Retry.RetryAction; if it cannot open
                    ' the path, the Throw below reaches the outer Catch.
                    Retry.RetryAction(Sub()
                                          tsdDocument = New TSD.TSDDocument()
                                      End Sub, 5, 100)
                    If Not tsdDocument.openReadOnly(tsdPath) Then
                        Throw New Exception(FmtStr("TSDOpenError", tsdPath))
                    End If
                End If
                Dim tsdEntry As New TSDItem
                ' Display name is the file name alone: "C:/runs/a.tsd" becomes "a.tsd" once
                ' slashes are normalised.
                tsdEntry.name = tsdPath.Replace("/", "\").Split("\").Last
                tsdEntry.filepath = tsdPath
                model.Add(tsdEntry)
                Dim i As Integer = 1
                ' Group and zone indices are 1-based and the loops stop at the first index that
                ' returns Nothing.
                While tsdDocument.SimulationData.GetZoneDataGroup(i) IsNot Nothing
                    Dim tsdzoneGroup As TSD.ZoneDataGroup = tsdDocument.SimulationData.GetZoneDataGroup(i)
                    Dim groupEntry As GroupItem
                    If tsdEntry.groups.ContainsKey(tsdzoneGroup.name) Then
                        groupEntry = tsdEntry.groups(tsdzoneGroup.name)
                    Else
                        groupEntry = New GroupItem()
                        groupEntry.name = tsdzoneGroup.name
                        groupEntry.tsd = tsdEntry
                        tsdEntry.groups.Add(tsdzoneGroup.name, groupEntry)
                    End If
                    Dim j As Integer = 1
                    While tsdzoneGroup.GetZoneData(j) IsNot Nothing
                        Dim tsdzone As TSD.ZoneData = tsdzoneGroup.GetZoneData(j)
                        Dim zoneEntry As ZoneItem
                        ' A zone already met in an earlier group reuses its ZoneItem, so group
                        ' membership collects on one object.
                        If tsdEntry.zones.ContainsKey(tsdzone.zoneGUID) Then
                            zoneEntry = tsdEntry.zones(tsdzone.zoneGUID)
                        Else
                            zoneEntry = New ZoneItem()
                            zoneEntry.number = tsdzone.zoneNumber
                            zoneEntry.name = tsdzone.name
                            zoneEntry.guid = tsdzone.zoneGUID
                            zoneEntry.tsd = tsdEntry
                            tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        End If
                        ' Both directions of the zone-group link are kept; the ContainsKey checks
                        ' stop Dictionary.Add throwing when a zone is listed twice in one group.
                        If Not zoneEntry.groups.ContainsKey(groupEntry.name) Then
                            zoneEntry.groups.Add(groupEntry.name, groupEntry)
                        End If
                        If Not groupEntry.zones.ContainsKey(zoneEntry.guid) Then
                            groupEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        End If
                        j += 1
                    End While
                    i += 1
                End While
                ' Building zones that appeared in no group are collected under a synthetic group
                ' named from resources, so every zone can be shown in the group tree.
                Dim noZoneGroup As New GroupItem()
                noZoneGroup.name = RM.GetString("pnlTSDPeakLoads_NoZoneGroup")
                noZoneGroup.tsd = tsdEntry
                i = 1
                While tsdDocument.SimulationData.GetBuildingData().GetZoneData(i) IsNot Nothing
                    Dim buildingZone As TSD.ZoneData = tsdDocument.SimulationData.GetBuildingData().GetZoneData(i)
                    Dim zoneEntry As ZoneItem = Nothing
                    If Not tsdEntry.zones.ContainsKey(buildingZone.zoneGUID) Then
                        zoneEntry = New ZoneItem()
                        zoneEntry.number = buildingZone.zoneNumber
                        zoneEntry.name = buildingZone.name
                        zoneEntry.guid = buildingZone.zoneGUID
                        zoneEntry.tsd = tsdEntry
                        tsdEntry.zones.Add(zoneEntry.guid, zoneEntry)
                        zoneEntry.groups.Add(noZoneGroup.name, noZoneGroup)
                        noZoneGroup.zones.Add(zoneEntry.guid, zoneEntry)
                    End If
                    i += 1
                End While
                If noZoneGroup.zones.Count > 0 Then
                    ' The synthetic group is kept only when non-empty; if a read group already has
                    ' the same name, Dictionary.Add throws and the outer Catch reports it.
                    tsdEntry.groups.Add(noZoneGroup.name, noZoneGroup)
                End If
                ' Each file overwrites these, so with several files the day range comes from the
                ' last one read.
                tsdStartDay = tsdDocument.SimulationData.firstDay
                tsdEndDay = tsdDocument.SimulationData.lastDay
                If Not tsdDocument Is tsdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDocument)
                End If
                ' Cleared so the next file opens its own document instead of reusing this one.
                tsdDocument = Nothing
            Next
            For Each tsdEntry As TSDItem In model
                Dim tsdTreeItem As New TreeItem(tsdEntry.name, imgs.Images("tsddoc"), tsdEntry)
                ' Two nodes per file because a node can sit in one tree only; node2 starts empty.
                Dim tsdTreeItem2 As New TreeItem(tsdEntry.name, imgs.Images("tsddoc"), tsdEntry)
                tsdEntry.node = tsdTreeItem
                tsdEntry.node2 = tsdTreeItem2
                zonesModel.Nodes.Add(tsdTreeItem)
                For Each groupEntry As GroupItem In tsdEntry.groups.Values
                    Dim groupNode As New TreeItem(groupEntry.name, imgs.Images("zonegroup"), groupEntry)
                    groupEntry.node = groupNode
                    tsdTreeItem.Nodes.Add(groupNode)
                    ' A zone in several groups gets one node under each of those group nodes.
                    For Each zoneEntry As ZoneItem In groupEntry.zones.Values
                        Dim zoneNode As New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
                        groupNode.Nodes.Add(zoneNode)
                    Next
                Next
            Next
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            ntxtStartDay.Text = tsdStartDay
            ntxtEndDay.Text = tsdEndDay
            ' The saved selection is looked up next to the first file only. For "C:\runs\a.tsd"
            ' the path is "C:\runs\Report XMLs\aPCL.xml".
            Dim lastSlash As Integer = tsdfiles.First.Replace("/", "\").LastIndexOf("\")
            ' For the example above, lastSlash points at the backslash before "a.tsd", giving
            ' "C:\runs\Report XMLs".
            Dim tsdFolder As String = tsdfiles.First.Replace("/", "\").Substring(0, lastSlash).Insert(lastSlash, "\Report XMLs")
            Dim xmlPath As String = tsdfiles.First.Replace("\", "/").Split("/").Last.Replace(".tsd", "PCL.xml")
            ' Inserting at Length appends, so this is the folder plus "\" plus the XML file name.
            Dim xmlExists As Boolean = File.Exists(tsdFolder.Insert(tsdFolder.Length, "\" & xmlPath))
            ' A failure while restoring returns False, but the trees built above are already
            ' assigned to the views.
            Try
                If xmlExists Then
                    Dim saveHolder As PercentileLoadsXMLItem
                    Using reader As New StreamReader(tsdFolder.Insert(tsdFolder.Length, "\" & xmlPath))
                        Dim serializer As XmlSerializer = New XmlSerializer(GetType(PercentileLoadsXMLItem))
                        saveHolder = CType(serializer.Deserialize(reader), PercentileLoadsXMLItem)
                        reader.Close()
                    End Using
                    Dim zoneGUIDs As New Dictionary(Of String, ZoneItem)
                    For Each savedZone As ZoneItem In saveHolder.PercentileLoadsZoneItemList
                        ' Dictionary.Add throws on a GUID repeated in the saved list, which ends
                        ' the restore through the Catch below.
                        zoneGUIDs.Add(savedZone.guid, savedZone)
                    Next
                    ntxtStartDay.Text = saveHolder.PercentileLoadsArgs.startDay
                    ntxtEndDay.Text = saveHolder.PercentileLoadsArgs.endDay
                    ' Setting the index can fire cbxParam_SelectedIndexChanged, which changes the
                    ' radio buttons; the saved hours choice is applied after it so the saved value
                    ' wins.
                    cbxParam.SelectedIndex = saveHolder.PercentileLoadsArgs.cbxParamSelectedIndex
                    If saveHolder.PercentileLoadsArgs.analyseOccupiedHoursOnly Then
                        radOccHours.Checked = True
                    Else
                        radAllHours.Checked = True
                    End If
                    Dim newSelection As New List(Of ZoneItem)
                    ' The saved zones are only used for their GUIDs; the live ZoneItem objects
                    ' found in the tree are the ones marked for export. A GUID present in two
                    ' files selects both zones.
                    For Each advNode As TreeNodeAdv In tvwZones.AllNodes
                        Dim nodeItem As TreeItem = advNode.Tag
                        Dim itemModel As ModelItem = nodeItem.ModelItem
                        If itemModel.Type = ModelItemType.Zone Then
                            Dim zoneEntry As ZoneItem = itemModel
                            ' A zone shows once per group, so Contains keeps each zone in
                            ' newSelection once.
                            If zoneGUIDs.ContainsKey(zoneEntry.guid) And Not newSelection.Contains(zoneEntry) Then
                                zoneEntry.export = True
                                newSelection.Add(zoneEntry)
                            End If
                        End If
                    Next
                    For Each zoneEntry As ZoneItem In newSelection
                        For Each groupEntry As GroupItem In zoneEntry.groups.Values()
                            Dim groupTreeItem As TreeItem = groupEntry.node
                            ' Walks the group's children backwards and removes only the first node
                            ' pointing to this zone.
                            For n As Integer = groupTreeItem.Nodes.Count - 1 To 0 Step -1
                                Dim zoneTreeItem As TreeItem = groupTreeItem.Nodes(n)
                                If zoneTreeItem.ModelItem Is zoneEntry Then
                                    groupTreeItem.Nodes.Remove(zoneTreeItem)
                                    Exit For
                                End If
                            Next
                            If groupTreeItem.Nodes.Count = 0 Then
                                ' An emptied group node is detached from its file node;
                                ' tvwZones_DragDrop puts it back when a zone returns.
                                groupTreeItem.Parent.Nodes.Remove(groupTreeItem)
                            End If
                        Next
                        Dim zoneTreeNode As New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
                        zoneEntry.tsd.node2.Nodes.Add(zoneTreeNode)
                        If Not reportModel.Nodes.Contains(zoneEntry.tsd.node2) Then
                            reportModel.Nodes.Add(zoneEntry.tsd.node2)
                        End If
                    Next
                End If
            Catch ex As Exception
                MessageBox.Show(RM.GetString("pnlPercentileLoads_ErrorPopPage"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            For Each advNode As TreeNodeAdv In tvwZones.AllNodes
                ' Expands the file nodes so their groups show, leaving groups collapsed.
                If advNode.Level = 1 Then
                    advNode.IsExpanded = True
                End If
            Next
            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If
            Return True
        Catch ex As Exception
            ' Releases only a document opened in the loop, never the tsdDoc it borrowed.
            If tsdDocument IsNot Nothing AndAlso Not tsdDocument Is tsdDoc Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDocument)
            End If
            tsdDocument = Nothing
            MessageBox.Show(ex.Message.ToString, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns False with a message when no zone has been chosen. Otherwise stores the settings in
    ''' args and returns True.
    ''' </summary>
    Public Function isValid() As Boolean
        If reportModel.Nodes.Count = 0 Then
            MsgBox(RM.GetString("STR_NoZones"))
            Return False
        Else
            ' Captured before the compare so the swap below can restore it; non-numeric text makes
            ' the CInt conversions throw.
            Dim temp As Integer = ntxtStartDay.Text
            ' Reversed days are swapped rather than rejected: start 200 and end 100 become start
            ' 100 and end 200.
            If CInt(ntxtStartDay.Text) > CInt(ntxtEndDay.Text) Then
                MessageBox.Show(RM.GetString("pnlPercentileLoads_SwapStartAndEndDays"), RM.GetString("Warning_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ntxtStartDay.Text = ntxtEndDay.Text
                ntxtEndDay.Text = temp
            End If
            ' model is passed as the list itself, and each ZoneItem's export flag tells which
            ' zones were chosen.
            args = New pnlPercentileArgClass With {.startDay = ntxtStartDay.Text, .endDay = ntxtEndDay.Text, .model = model, .cbxParamSelectedIndex = cbxParam.SelectedIndex, .analyseOccupiedHoursOnly = radOccHours.Checked, .cbxParamSelectedText = cbxParam.SelectedItem}
            Return True
        End If
    End Function
    ''' <summary>
    ''' One entry per file read by Populate, in file order.
    ''' </summary>
    Private model As New List(Of TSDItem)
    Private zonesModel As New TreeModel
    Private reportModel As New TreeModel
    ''' <summary>
    ''' The filtered models are rebuilt by filterTreeView on each call; edits to them do not reach
    ''' zonesModel or reportModel.
    ''' </summary>
    Private filteredZonesModel As New TreeModel
    Private filteredReportModel As New TreeModel
    ''' <summary>
    ''' Set only while a drag started in this panel is running, so each DragOver handler accepts
    ''' drops only from the other tree.
    ''' </summary>
    Private dragSource As TreeViewAdv
    Private tsdStartDay As Integer
    Private tsdEndDay As Integer
    ''' <summary>
    ''' Items are added to cbxParam in a fixed order; index 4 is the one from PercentL_Pollutant,
    ''' and cbxParam_SelectedIndexChanged relies on that position.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        lblStartDay.Text = RM.GetString("pnlPercentileLoads_lblStartDay")
        lblEndDay.Text = RM.GetString("pnlPercentileLoads_lblEndDay")
        grpZones.Text = RM.GetString("pnlPercentileLoads_grpZones")
        grpReportZones.Text = RM.GetString("pnlPercentileLoads_grpReportZones")
        grbOptions.Text = RM.GetString("pnlPercentileLoads_grbOptions")
        lblTSDZones.Text = RM.GetString("pnlPercentileLoads_lblTSDZones")
        lblZoneFilter.Text = RM.GetString("pnlPercentileLoads_lblZoneFilter")
        tvwZones.Columns(0).Header = RM.GetString("pnlPercentileLoads_tvwZonesClmHeader")
        tvwReportZones.Columns(0).Header = RM.GetString("pnlPercentileLoads_tvwZonesClmHeader")
        lblParam.Text = RM.GetString("pnlPercentileLoads_lblParam")
        cbxParam.Items.Add(RM.GetString("PercentL_HeatingLoad"))
        cbxParam.Items.Add(RM.GetString("PercentL_CoolingLoad"))
        cbxParam.Items.Add(RM.GetString("PercentL_SolarGain"))
        cbxParam.Items.Add(RM.GetString("PercentL_LightingGain"))
        cbxParam.Items.Add(RM.GetString("PercentL_Pollutant"))
        cbxParam.SelectedIndex = 0
        radAllHours.Text = RM.GetString("pnlPercentileLoads_radAllHours")
        radOccHours.Text = RM.GetString("pnlPercentileLoads_radOccHours")
    End Sub
    ''' <summary>
    ''' Moves zones dragged out of the report tree back into the available tree. The report tree has
    ''' no group nodes, so only file and zone nodes are handled.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop
        Dim nodes As New List(Of ZoneItem)
        For Each selectedNode As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim nodeItem As TreeItem = selectedNode.Tag
            Dim itemModel As ModelItem = nodeItem.ModelItem
            Select Case itemModel.Type
                Case ModelItemType.TSD
                    ' Unfiltered, a file node in the report tree takes every zone of the file, and
                    ' zones not exported are skipped below. Filtered, it takes only the zones
                    ' shown under it.
                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = itemModel
                        For Each zoneEntry In tsdEntry.zones.Values
                            If Not nodes.Contains(zoneEntry) Then
                                nodes.Add(zoneEntry)
                            End If
                        Next
                    Else
                        For Each childZoneNode As TreeNodeAdv In selectedNode.Children
                            Dim childZoneItem As ZoneItem = CType(childZoneNode.Tag, TreeItem).ModelItem
                            If Not nodes.Contains(childZoneItem) Then
                                nodes.Add(childZoneItem)
                            End If
                        Next
                    End If
                Case ModelItemType.Zone
                    Dim zoneEntry As ZoneItem = itemModel
                    If Not nodes.Contains(zoneEntry) Then
                        nodes.Add(zoneEntry)
                    End If
            End Select
        Next
        For Each zoneEntry As ZoneItem In nodes
            ' Only zones now in the report move back, so a whole-file selection does not duplicate
            ' zones already available.
            If zoneEntry.export Then
                For Each groupEntry As GroupItem In zoneEntry.groups.Values
                    ' Restores a group node that was detached when it became empty; it is re-added
                    ' after the file's other group nodes.
                    If Not zoneEntry.tsd.node.Nodes().Contains(groupEntry.node) Then
                        zoneEntry.tsd.node.Nodes.Add(groupEntry.node)
                    End If
                    Dim tNode As New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
                    groupEntry.node.Nodes.Add(tNode)
                Next
                Dim toRemove As TreeItem = Nothing
                For Each reportNode As TreeItem In zoneEntry.tsd.node2.Nodes
                    If reportNode.ModelItem Is zoneEntry Then
                        toRemove = reportNode
                        Exit For
                    End If
                Next
                ' Remove is called with Nothing if the zone had no node under node2.
                zoneEntry.tsd.node2.Nodes.Remove(toRemove)
                zoneEntry.export = False
                ' A file with no report zones left is taken out of the report tree.
                If zoneEntry.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(zoneEntry.tsd.node2)
                End If
            End If
        Next
        ' While filtering, the views show copies, so they are rebuilt to reflect the moved zones.
        If Not txtFilter.Text = "" Then
            Dim modifiedZoneNodes As Collection = filterUsingString(txtFilter.Text)
            filterTreeView(modifiedZoneNodes)
        End If
    End Sub
    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        ' Move is set only for drags from tvwReportZones; a drag from tvwZones or from outside
        ' this panel gets no Move effect here.
        If dragSource Is tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub
    Private Sub tvwZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = tvwZones
        ' dragSource is cleared after the drag call returns, so it does not outlive the drag.
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
    ''' <summary>
    ''' Moves dragged zones into the report tree: each zone leaves every group node it sat under and
    ''' gets one node under its file's node2.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop
        Dim nodes As New List(Of ZoneItem)
        For Each selectedNode As TreeNodeAdv In tvwZones.SelectedNodes
            Dim nodeItem As TreeItem = selectedNode.Tag
            Dim itemModel As ModelItem = nodeItem.ModelItem
            Select Case itemModel.Type
                Case ModelItemType.TSD
                    ' Same split as in tvwZones_DragDrop: unfiltered, a file node's children are
                    ' groups, so the file's zones dictionary is used instead.
                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = itemModel
                        For Each zoneEntry In tsdEntry.zones.Values
                            If Not nodes.Contains(zoneEntry) Then
                                nodes.Add(zoneEntry)
                            End If
                        Next
                    Else
                        For Each childZoneNode As TreeNodeAdv In selectedNode.Children
                            Dim childZoneItem As ZoneItem = CType(childZoneNode.Tag, TreeItem).ModelItem
                            If Not nodes.Contains(childZoneItem) Then
                                nodes.Add(childZoneItem)
                            End If
                        Next
                    End If
                Case ModelItemType.Group
                    Dim groupEntry As GroupItem = itemModel
                    For Each zoneEntry In groupEntry.zones.Values
                        If Not nodes.Contains(zoneEntry) Then
                            nodes.Add(zoneEntry)
                        End If
                    Next
                Case ModelItemType.Zone
                    Dim zoneEntry As ZoneItem = itemModel
                    If Not nodes.Contains(zoneEntry) Then
                        nodes.Add(zoneEntry)
                    End If
            End Select
        Next
        For Each zoneEntry As ZoneItem In nodes
            ' Zones already in the report are skipped, so dropping a file twice adds nothing.
            If Not zoneEntry.export Then
                For Each groupEntry As GroupItem In zoneEntry.groups.Values
                    For ind As Integer = groupEntry.node.Nodes.Count - 1 To 0 Step -1
                        Dim childNode As TreeItem = groupEntry.node.Nodes.Item(ind)
                        Dim childModel As ModelItem = childNode.ModelItem
                        If childModel Is zoneEntry Then
                            groupEntry.node.Nodes.Remove(childNode)
                            Exit For
                        End If
                    Next
                    ' Group nodes left without zones are detached from their file node.
                    If groupEntry.node.Nodes.Count = 0 Then
                        groupEntry.node.Parent.Nodes.Remove(groupEntry.node)
                    End If
                Next
                Dim newZoneNode As New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
                zoneEntry.tsd.node2.Nodes.Add(newZoneNode)
                zoneEntry.export = True
                If Not reportModel.Nodes.Contains(zoneEntry.tsd.node2) Then
                    reportModel.Nodes.Add(zoneEntry.tsd.node2)
                End If
            End If
        Next
        If Not txtFilter.Text = "" Then
            Dim modifiedZoneNodes As Collection = filterUsingString(txtFilter.Text)
            filterTreeView(modifiedZoneNodes)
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
        dragSource = Nothing
    End Sub
    ''' <summary>
    ''' Clearing the filter puts the full models back, which the drop handlers have kept current
    ''' while the filter was on.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each advNode As TreeNodeAdv In tvwZones.AllNodes
                If advNode.Level = 1 Then
                    advNode.IsExpanded = True
                End If
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub
    ''' <summary>
    ''' Matches the text literally and case-insensitively: "off" matches "Office 1" and "Back
    ''' Office". Each zone is checked once per file, since zones are keyed by GUID, and a Collection
    ''' of ZoneItem is returned.
    ''' </summary>
    Public Function filterUsingString(ByVal str As String) As Collection
        Dim pattern As String = str
        Dim foundZoneNodes As New Collection
        For Each tsdEntry In model
            For Each zoneEntry In tsdEntry.zones.Values
                Dim zoneRegex As New Regex(Regex.Escape(pattern), RegexOptions.IgnoreCase)
                If zoneRegex.IsMatch(zoneEntry.name) Then
                    foundZoneNodes.Add(zoneEntry)
                End If
            Next
        Next
        Return foundZoneNodes
    End Function
    ''' <summary>
    ''' Shows matching zones flat under their file, with no group nodes; each zone goes to the
    ''' report side if exported, otherwise to the available side. Every file gets a node in both
    ''' trees even when it has no matches.
    ''' </summary>
    Public Sub filterTreeView(foundZoneNodes As Collection)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()
        For Each tsdEntry In model
            Dim tsdTreeItem As New TreeItem(tsdEntry.name, imgs.Images("TSDDoc"), tsdEntry)
            Dim tsdTreeItem2 As New TreeItem(tsdEntry.name, imgs.Images("TSDDoc"), tsdEntry)
            For Each item As ZoneItem In foundZoneNodes
                Dim zoneTreeItem As New TreeItem(item.name, imgs.Images("Zone"), item)
                If item.tsd Is tsdEntry Then
                    If item.export Then
                        tsdTreeItem2.Nodes.Add(zoneTreeItem)
                    Else
                        tsdTreeItem.Nodes.Add(zoneTreeItem)
                    End If
                End If
            Next
            filteredReportModel.Nodes.Add(tsdTreeItem2)
            filteredZonesModel.Nodes.Add(tsdTreeItem)
        Next
        ' A view is switched only when its full model has nodes, so an empty report tree keeps
        ' showing the empty reportModel.
        If zonesModel.Nodes.Count > 0 Then
            tvwZones.Model = filteredZonesModel
        End If
        If reportModel.Nodes.Count > 0 Then
            tvwReportZones.Model = filteredReportModel
        End If
        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub
    ''' <summary>
    ''' Out-of-range input is reset to the nearest allowed bound: with a period of 1 to 365,
    ''' entering 400 shows the message and sets the start to 1. The text is compared to Integer, so
    ''' non-numeric text throws.
    ''' </summary>
    Private Sub ntxtStartDay_Leave(sender As Object, e As EventArgs) Handles ntxtStartDay.Leave
        If ntxtStartDay.Text < tsdStartDay Or ntxtStartDay.Text > tsdEndDay Then
            MessageBox.Show(String.Format(RM.GetString("pnlPercentileLoads_StartDayOutsidePeriod"), tsdStartDay, tsdEndDay), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ntxtStartDay.Text = tsdStartDay
        End If
    End Sub
    Private Sub ntxtEndDay_Leave(sender As Object, e As EventArgs) Handles ntxtEndDay.Leave
        ' The end day is reset to tsdEndDay whichever side of the period it falls on.
        If ntxtEndDay.Text < tsdStartDay Or ntxtEndDay.Text > tsdEndDay Then
            MessageBox.Show(String.Format(RM.GetString("pnlPercentileLoads_EndDayOutsidePeriod"), tsdStartDay, tsdEndDay), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ntxtEndDay.Text = tsdEndDay
        End If
    End Sub
    Private Sub cbxParam_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxParam.SelectedIndexChanged
        ' Index 4 is the item from PercentL_Pollutant; choosing it selects occupied hours only,
        ' and any other choice selects all hours, overwriting what the user had picked.
        If cbxParam.SelectedIndex = 4 Then
            radOccHours.Checked = True
        Else
            radAllHours.Checked = True
        End If
    End Sub
End Class
