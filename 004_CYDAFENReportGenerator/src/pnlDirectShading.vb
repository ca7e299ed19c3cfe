' Implements a panel where the user picks which zones of a building file go into a direct-shading
' report, and which shading day to use. Populate opens the file read-only and fills the day list
' from the building's shade days. It then builds an in-memory model of file, zone groups and zones
' that backs two trees: available zones grouped by zone group, and report zones listed flat under
' the file. Dragging between the trees moves zones by flipping each ZoneItem's export flag and
' rebuilding its nodes, and a saved XML beside the file can preselect zones and the day. Text in
' the filter box swaps both trees to flat filtered models, and IsValid must pass before
' intShadeDay and args are set.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.Controls.Tree.NodeControls

Public Class pnlDirectShading

    'mandatory public variables
    Public intShadeDay As Integer = -1                      'Supply the report arguments class with this integer

    ''' <summary>
    ''' Root of the data model; Populate clears it and adds exactly one TBDItem for the first file,
    ''' and filtering, drops and IsValid all read from it.
    ''' </summary>
    Public model As New List(Of TBDItem)
    ''' <summary>
    ''' zonesModel backs the grouped available-zones tree and reportModel the flat report tree; the
    ''' filtered pair below replace them on screen only while the filter box has text.
    ''' </summary>
    Dim zonesModel As New TreeModel, reportModel As New TreeModel
    Dim filteredZonesModel As New TreeModel, filteredReportModel As New TreeModel

    ''' <summary>
    ''' Tree node that carries its ModelItem, so handlers can go from a selected node, through its
    ''' Tag, back to the model object it shows.
    ''' </summary>
    Public Class TreeItem
        Inherits Node
        Public ModelItem As ModelItem
        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            Text = name
            Image = img
            ModelItem = item
        End Sub
    End Class

    Public Enum ModelItemType
        TBD
        Group
        Zone
    End Enum

    ''' <summary>
    ''' Base of the model items; the drop and restore code switches on Type to decide how a selected
    ''' node expands into zones.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")> Public name As String

        Public Overridable ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TBD
            End Get
        End Property
    End Class

    Public Class TBDItem
        Inherits ModelItem
        ''' <summary>
        ''' node is the file's root in the available tree and node2 its root in the report tree;
        ''' node2 is added to reportModel only when it first gets a zone, and removed when its last
        ''' one leaves.
        ''' </summary>
        Public node As TreeItem
        Public node2 As TreeItem
        ''' <summary>
        ''' Groups are keyed by group name and zones by GUID, so a zone listed under several groups
        ''' is held only once here.
        ''' </summary>
        Public groups As Dictionary(Of String, GroupItem)
        Public zones As Dictionary(Of String, ZoneItem)
        Public Sub New()
            groups = New Dictionary(Of String, GroupItem)
            zones = New Dictionary(Of String, ZoneItem)
        End Sub
        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TBD
            End Get
        End Property
    End Class

    Public Class GroupItem
        Inherits ModelItem
        ''' <summary>
        ''' The group's node in the available tree; it is detached from its file node when its last
        ''' zone is moved out, and reattached when one comes back.
        ''' </summary>
        Public node As TreeItem
        Public tbd As TBDItem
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

    Public Class ZoneItem
        Inherits ModelItem
        ''' <summary>
        ''' Only name, GUID and export are written to XML; when a saved file is read, zones are
        ''' matched to the live model by GUID alone, and the ignored back-references stay empty.
        ''' </summary>
        <XmlElement("GUID")> Public guid As String
        <XmlIgnore()> Public tbd As TBDItem
        <XmlIgnore()> Public groups As Dictionary(Of String, GroupItem)
        <XmlIgnore()> Public factor As Integer
        ''' <summary>
        ''' True while the zone sits in the report tree; the drop handlers use it to skip zones
        ''' already on the target side, and filterTreeView uses it to pick a tree.
        ''' </summary>
        <XmlElement("Export")> Public export As Boolean
        Public Sub New()
            groups = New Dictionary(Of String, GroupItem)
            factor = 1
        End Sub
        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        lblTSDZones.Text = RM.GetString("pnlBB101_lblTSDZones")
        grpZones.Text = RM.GetString("pnlBB101_grpZones")
        grpReportZones.Text = RM.GetString("pnlBB101_grpReportZones")

        lblShadingDay.Text = RM.GetString("pnlDirectShading_lblShadingDay")
        lblFilter.Text = RM.GetString("pnlDirectShading_lblFilter")

    End Sub
    ''' <summary>
    ''' Rebuilds everything from the first path in tbdfiles, adding FilePath when the list is empty.
    ''' Returns False when the file cannot be opened, no positive shade day exists or another error
    ''' occurs, and True otherwise.
    ''' </summary>
    Public Function Populate(ByVal tbdfiles As List(Of String)) As Boolean
        Dim tbdDoc_temp As TBD.TBDDocument = Nothing
        Try
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()
            cmbShadingDay.Items.Clear()

            If tbdfiles.Count = 0 Then tbdfiles.Add(FilePath)

            Dim tbdfile As String = tbdfiles.First

            tbdDoc_temp = tbdDoc
            tbdDoc_temp = Nothing
            Retry.RetryAction(Sub() tbdDoc_temp = New TBD.TBDDocumentClass(), 5, 100)
            ' A 0 result from openReadOnly is treated as failure; the thrown exception reaches the
            ' outer Catch, which releases the document and shows the message.
            If tbdDoc_temp.openReadOnly(tbdfile) = 0 Then

                Throw New Exception(FmtStr("TBDOpenError", tbdfile))
            End If

            Dim sstd As Object = tbdDoc_temp.Building.GetShadeDays()

            'If shading calcs have not been performed, then exit function
            Dim dayIndex As Integer = 0
            ' Starts with one zero element, so a building with no shade days still yields a
            ' one-element array that the positive-day check below rejects.
            Dim dayArray(0) As Integer

            ' Reads sstd from index 1, for up to 365 entries, and stops at the first -1; e.g.
            ' sstd(1)=21, sstd(2)=172, sstd(3)=-1 gives dayArray {21, 172}.
            While (dayIndex < 365 AndAlso sstd(dayIndex + 1) <> -1)
                ReDim Preserve dayArray(dayIndex)
                dayArray(dayIndex) = sstd(dayIndex + 1)
                dayIndex += 1
            End While

            ' Any positive day counts as calculated; if there is none, the document is released
            ' and False is returned before any tree is built.
            If Array.FindAll(dayArray, Function(x) x > 0).Count() = 0 Then
                MsgBox(RM.GetString("STR_ShadingCalcsNotPerformed"))
                CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc_temp)
                tbdDoc_temp = Nothing
                Return False
            End If

            ' Sorted so the combo lists days in ascending order; index 0 then selects the
            ' smallest, e.g. 21, unless a saved XML chooses another day below.
            Array.Sort(dayArray)
            For Each d As Integer In dayArray
                cmbShadingDay.Items.Add(d)
            Next

            cmbShadingDay.SelectedIndex = 0

            Dim fileItem As New TBDItem
            ' Keeps only the file name after normalising slashes, e.g. C:/proj/model.tbd gives
            ' model.tbd.
            fileItem.name = tbdfile.Replace("/", "\").Split("\").Last
            model.Add(fileItem)

            Dim groupcount As Integer = 0
            Dim zonecount As Integer = 0
            Dim zg As TBD.ZoneGroup
            ' Walks groups by index until GetZoneGroup returns Nothing, and inside each group
            ' walks zones the same way; zonecount is reset to 0 for each group.
            zg = tbdDoc_temp.building.GetZoneGroup(groupcount)
            While zg IsNot Nothing

                Dim gitem As GroupItem
                ' Groups that share a name merge into one GroupItem.
                If fileItem.groups.ContainsKey(zg.name) Then
                    gitem = fileItem.groups(zg.name)
                Else
                    gitem = New GroupItem
                    gitem.name = zg.name
                    gitem.tbd = fileItem
                    fileItem.groups.Add(zg.name, gitem)
                End If

                Dim z As TBD.zone
                z = zg.GetZone(zonecount)

                While z IsNot Nothing

                    Dim zitem As ZoneItem
                    ' A zone that appears in several groups is created once and linked both ways
                    ' to every group that lists it.
                    If fileItem.zones.ContainsKey(z.GUID) Then
                        zitem = fileItem.zones(z.GUID)
                    Else
                        zitem = New ZoneItem
                        zitem.name = z.name
                        zitem.guid = z.GUID
                        zitem.tbd = fileItem
                        fileItem.zones.Add(zitem.guid, zitem)
                    End If
                    If Not zitem.groups.ContainsKey(gitem.name) Then zitem.groups.Add(gitem.name, gitem)
                    If Not gitem.zones.ContainsKey(zitem.guid) Then gitem.zones.Add(zitem.guid, zitem)

                    zonecount += 1
                    z = zg.GetZone(zonecount)
                End While

                zonecount = 0
                groupcount += 1
                zg = tbdDoc_temp.building.GetZoneGroup(groupcount)
            End While

            ' Zones that belong to no group are collected under this synthetic group, which is
            ' added to the file only if it gets at least one zone.
            Dim nogroup As New GroupItem
            nogroup.name = "<No Zone Group>"
            nogroup.tbd = fileItem

            zonecount = 0
            Dim bz As TBD.zone
            bz = tbdDoc_temp.building.GetZone(zonecount)
            While bz IsNot Nothing

                Dim zitem As ZoneItem = Nothing
                ' Only zones not already met through a group are new here, so each zone lands
                ' either in real groups or in the synthetic one.
                If Not fileItem.zones.ContainsKey(bz.GUID) Then
                    zitem = New ZoneItem
                    zitem.name = bz.name
                    zitem.guid = bz.GUID
                    zitem.tbd = fileItem
                    fileItem.zones.Add(zitem.guid, zitem)
                    zitem.groups.Add(nogroup.name, nogroup)
                    nogroup.zones.Add(zitem.guid, zitem)
                End If

                zonecount += 1
                bz = tbdDoc_temp.building.GetZone(zonecount)

            End While
            If nogroup.zones.Count > 0 Then fileItem.groups.Add(nogroup.name, nogroup)

            ' The document is released here unless it is the shared tbdDoc; everything below works
            ' from the model alone.
            If tbdDoc_temp IsNot tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc_temp)
            tbdDoc_temp = Nothing

            ' Builds the available tree as file > group > zone; a zone in two groups gets a
            ' separate node under each, all pointing at the same ZoneItem. node2 is made now but
            ' stays out of reportModel until it holds a zone.
            For Each docItem As TBDItem In model
                Dim tbdNode As New TreeItem(docItem.name, imgs.Images("tbddoc"), docItem)
                Dim tbdNode2 As New TreeItem(docItem.name, imgs.Images("tbddoc"), docItem)
                docItem.node = tbdNode
                docItem.node2 = tbdNode2
                zonesModel.Nodes.Add(tbdNode)
                For Each g As GroupItem In docItem.groups.Values
                    Dim gNode As New TreeItem(g.name, imgs.Images("zonegroup"), g)
                    g.node = gNode
                    tbdNode.Nodes.Add(gNode)
                    For Each z As ZoneItem In g.zones.Values
                        Dim zNode As New TreeItem(z.name, imgs.Images("zone"), z)
                        gNode.Nodes.Add(zNode)
                    Next
                Next
            Next

            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel

            ' Restores an earlier selection from a file in a Report XMLs folder beside the
            ' building file; any exception here is caught and ignored, and Populate still returns
            ' True.
            Try
                Dim sep As Integer = tbdfiles.First.Replace("/", "\").LastIndexOf("\")
                ' For C:\proj\model.tbd, sep is 7, xmlPath becomes C:\proj\Report XMLs and xmlFile
                ' becomes modelDS.xml.
                Dim xmlPath As String = tbdfiles.First.Replace("/", "\").Substring(0, sep).Insert(sep, "\" + "Report XMLs")
                Dim xmlFile As String = tbdfiles.First.Replace("\", "/").Split("/").Last.Replace(".tbd", "DS.xml")
                If File.Exists(xmlPath.Insert(xmlPath.Length, "\" + xmlFile)) Then
                    Dim xmlSrcItem As DirectShadingXMLItem = Nothing
                    Using reader As New StreamReader(CStr(xmlPath.Insert(xmlPath.Length, "\" + xmlFile)))
                        Dim serializer As New XmlSerializer(GetType(DirectShadingXMLItem))
                        xmlSrcItem = serializer.Deserialize(reader)

                        reader.Close()
                    End Using

                    'Create a dictionary for DB import items
                    Dim dirShadeItemDict As New Dictionary(Of String, ZoneItem)

                    'Add export items to dictionary
                    For Each item As ZoneItem In xmlSrcItem.DirectShadingZoneItemList
                        ' Dictionary.Add throws on a repeated GUID in the XML, which ends the
                        ' restore through the inner Catch.
                        dirShadeItemDict.Add(item.guid, item)
                    Next

                    'Set the shading day
                    For Each dShad As Integer In dayArray
                        ' The saved day is applied only if it is still one of this file's shade
                        ' days; otherwise the smallest day stays selected.
                        If dShad = xmlSrcItem.DirectShadingArgs.shadeDay Then
                            cmbShadingDay.SelectedItem = xmlSrcItem.DirectShadingArgs.shadeDay
                            Exit For
                        End If
                    Next

                    'Items to Exclude
                    Dim lstExportItems As New List(Of ZoneItem)

                    'Move zone items between tree views (according to exported values)
                    For Each tv_item As TreeNodeAdv In tvwZones.AllNodes
                        ' AllNodes is only read in this pass: zones are gathered into
                        ' lstExportItems first and the trees are changed afterwards. The Contains
                        ' check stops a zone shown under several groups from being added twice.
                        Dim mItem As ModelItem = CType(tv_item.Tag, TreeItem).ModelItem
                        Select Case mItem.Type
                            Case ModelItemType.Zone
                                Dim zone As ZoneItem = CType(mItem, ZoneItem)
                                If dirShadeItemDict.ContainsKey(zone.guid) And Not lstExportItems.Contains(zone) Then
                                    zone.export = True
                                    lstExportItems.Add(zone)
                                End If
                        End Select
                    Next

                    ' Same move as in tvwReportZones_DragDrop: remove the zone's node from every
                    ' group node, drop group nodes left empty, then add one flat node under the
                    ' file's report root.
                    For Each z As ZoneItem In lstExportItems

                        For Each grp As GroupItem In z.groups.Values
                            Dim g As TreeItem = grp.node
                            ' Walks backwards and stops at the first match, since a group node
                            ' holds at most one node per zone.
                            For i As Integer = g.Nodes.Count - 1 To 0 Step -1
                                Dim zn As TreeItem = g.Nodes(i)
                                If zn.ModelItem Is z Then
                                    g.Nodes.Remove(zn)
                                    Exit For
                                End If
                            Next
                            If g.Nodes.Count = 0 Then
                                g.Parent.Nodes.Remove(g)
                            End If
                        Next

                        Dim zonenode As New TreeItem(z.name, imgs.Images("zone"), z)
                        CType(z.tbd.node2, TreeItem).Nodes.Add(zonenode)
                        If Not reportModel.Nodes.Contains(CType(z.tbd.node2, TreeItem)) Then
                            reportModel.Nodes.Add(CType(z.tbd.node2, TreeItem))
                        End If
                    Next

                End If

            Catch ex As Exception

            End Try

            For Each tv_item As TreeNodeAdv In tvwZones.AllNodes
                ' Level 1 holds the file nodes, so only files are expanded and their groups stay
                ' collapsed.
                If tv_item.Level = 1 Then tv_item.IsExpanded = True
            Next

            Return True

        Catch ex As Exception
            ' The document may still be open if the error came before the release above; the
            ' shared tbdDoc is never released here.
            If tbdDoc_temp IsNot Nothing AndAlso tbdDoc_temp IsNot tbdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc_temp)
            tbdDoc_temp = Nothing
            MessageBox.Show(ex.Message, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires a file root in the report tree, which exists only while it holds zones, and a
    ''' chosen day. Only then are intShadeDay and args set, with args getting the single TBDItem
    ''' from model.
    ''' </summary>
    Public Function IsValid() As Boolean

        If reportModel.Nodes.Count = 0 Then
            MsgBox(RM.GetString("STR_NoZones"))
            Return False
        End If

        'Check for valid shading day selection
        If cmbShadingDay.SelectedItem Is Nothing Then
            MsgBox(RM.GetString("STR_NoShadingDaySelected"))
            Return False
        Else
            intShadeDay = CType(cmbShadingDay.SelectedItem, Integer)
            args = New pnlDirectShadingArgsClass(intShadeDay, model.First)
        End If

        Return True

    End Function
    ''' <summary>
    ''' Handles zones dropped back from the report tree. A selected file node means all of that
    ''' file's zones when unfiltered, but only its shown children while filtering; zone nodes add
    ''' themselves, and zones not exported are skipped.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragDrop

        Dim zoneitems As New List(Of ZoneItem)

        For Each n As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim m As ModelItem = CType(n.Tag, TreeItem).ModelItem

            Select Case m.Type
                Case ModelItemType.TBD
                    If txtFilter.Text = "" Then
                        Dim t As TBDItem = m
                        For Each z As ZoneItem In t.zones.Values
                            If Not zoneitems.Contains(z) Then zoneitems.Add(z)
                        Next
                    Else
                        For Each tn As TreeNodeAdv In n.Children
                            Dim z As ZoneItem = CType(CType(tn.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not zoneitems.Contains(z) Then zoneitems.Add(z)
                        Next
                    End If

                Case ModelItemType.Zone
                    Dim z As ZoneItem = m
                    If Not zoneitems.Contains(z) Then zoneitems.Add(z)

            End Select
        Next

        For Each z As ZoneItem In zoneitems
            ' Every group the zone belongs to gets its group node back under the file if it was
            ' removed, plus a new zone node.
            If z.export Then
                For Each grp As GroupItem In z.groups.Values
                    Dim g As TreeItem = grp.node
                    If Not z.tbd.node.Nodes.Contains(g) Then z.tbd.node.Nodes.Add(g)
                    Dim zn As New TreeItem(z.name, imgs.Images("zone"), z)
                    g.Nodes.Add(zn)
                Next
                Dim zntobedeleted As TreeItem = Nothing
                ' Finds the zone's single flat node under the report root; the file root leaves
                ' reportModel once it is empty.
                For Each zn As TreeItem In z.tbd.node2.Nodes
                    If zn.ModelItem Is z Then zntobedeleted = zn : Exit For
                Next
                z.tbd.node2.Nodes.Remove(zntobedeleted)
                z.export = False
                If z.tbd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(z.tbd.node2)
                End If
            End If
        Next

        ' Refiltering rebuilds the flat views so the moved zones appear on their new side.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

    End Sub
    Private Sub tvwZones_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragOver
        ' A move is allowed only when the drag began in the other tree; the ItemDrag handlers set
        ' dragSource.
        If dragSource Is tvwReportZones Then e.Effect = DragDropEffects.Move
    End Sub
    Dim dragSource As TreeViewAdv
    Private Sub tvwZones_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = tvwZones
        ' dragSource is set for the length of this call and cleared afterwards, so DragOver can
        ' tell which tree started the drag.
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
    ''' <summary>
    ''' Handles zones dropped into the report tree. A group node expands to all its zones, and a
    ''' file node to all its zones or, while filtering, to its shown children; zones already
    ''' exported are skipped.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragDrop

        Dim zoneitems As New List(Of ZoneItem)

        For Each n As TreeNodeAdv In tvwZones.SelectedNodes
            Dim m As ModelItem = CType(n.Tag, TreeItem).ModelItem

            Select Case m.Type
                Case ModelItemType.TBD
                    If txtFilter.Text = "" Then
                        Dim t As TBDItem = m
                        For Each z As ZoneItem In t.zones.Values
                            If Not zoneitems.Contains(z) Then zoneitems.Add(z)
                        Next
                    Else
                        For Each tn As TreeNodeAdv In n.Children
                            Dim z As ZoneItem = CType(CType(tn.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not zoneitems.Contains(z) Then zoneitems.Add(z)
                        Next
                    End If

                Case ModelItemType.Group
                    Dim g As GroupItem = m
                    For Each z As ZoneItem In g.zones.Values
                        If Not zoneitems.Contains(z) Then zoneitems.Add(z)
                    Next

                Case ModelItemType.Zone
                    Dim z As ZoneItem = m
                    If Not zoneitems.Contains(z) Then zoneitems.Add(z)

            End Select

        Next

        For Each z As ZoneItem In zoneitems
            If Not z.export Then
                For Each grp As GroupItem In z.groups.Values
                    Dim g As TreeItem = grp.node
                    For i As Integer = g.Nodes.Count - 1 To 0 Step -1
                        Dim zn As TreeItem = g.Nodes(i)
                        If zn.ModelItem Is z Then
                            g.Nodes.Remove(zn)
                            Exit For
                        End If
                    Next
                    If g.Nodes.Count = 0 Then
                        g.Parent.Nodes.Remove(g)
                    End If
                Next
                ' The report tree is flat: one node per zone under the file's node2, which is
                ' added to reportModel on first use.
                Dim zonenode As New TreeItem(z.name, imgs.Images("zone"), z)
                z.tbd.node2.Nodes.Add(zonenode)
                z.export = True
                If Not reportModel.Nodes.Contains(z.tbd.node2) Then
                    reportModel.Nodes.Add(z.tbd.node2)
                End If
            End If
        Next

        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

        tvwReportZones.ExpandAll()

    End Sub
    Private Sub tvwReportZones_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then e.Effect = DragDropEffects.Move
    End Sub
    Private Sub tvwReportZones_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
    Private Sub tlpZones_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tlpZones.Paint

    End Sub
    ''' <summary>
    ''' Empty text restores the unfiltered models and their expansion; any other text rebuilds the
    ''' filtered views on every change.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As System.EventArgs) Handles txtFilter.TextChanged

        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each tv_item As TreeNodeAdv In tvwZones.AllNodes
                If tv_item.Level = 1 Then tv_item.IsExpanded = True
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

    End Sub

    ''' <summary>
    ''' Matches the text literally through Regex.Escape and case-insensitively anywhere in each zone
    ''' name, e.g. "off" matches "Office 1"; each ZoneItem appears at most once because zones are
    ''' keyed by GUID.
    ''' </summary>
    Public Function filterUsingString(ByVal str As String) As Collection
        Dim keyword As String = str
        Dim foundCollection As New Collection
        For Each docItem As TBDItem In model
            For Each zoneEntry As ZoneItem In docItem.zones.Values
                Dim r As New System.Text.RegularExpressions.Regex(System.Text.RegularExpressions.Regex.Escape(keyword), System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If r.IsMatch(zoneEntry.name) Then
                    foundCollection.Add(zoneEntry, Nothing, Nothing, Nothing)
                End If
            Next
        Next
        Return foundCollection
    End Function

    ''' <summary>
    ''' Builds new flat trees: each file gets fresh roots in both filtered models, and each matching
    ''' zone goes under the report root if exported, else under the available root. File roots are
    ''' added even when empty.
    ''' </summary>
    Public Sub filterTreeView(ByVal foundZoneNodes As Collection)

        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        For Each docItem As TBDItem In model
            Dim tbditem_name As String = docItem.name.Replace("/", "\").Split("\").Last
            Dim tbdTreeNode As New TreeItem(docItem.name, imgs.Images("TBDDoc"), docItem)
            Dim tbd2TreeNode As New TreeItem(docItem.name, imgs.Images("TBDDoc"), docItem)

            For Each eachZoneTreeNode As ZoneItem In foundZoneNodes

                Dim foundTreeNode = New TreeItem(eachZoneTreeNode.name, imgs.Images("Zone"), eachZoneTreeNode)

                ' Compares against the file name with any path removed; Populate already stores
                ' names without a path.
                If eachZoneTreeNode.tbd.name = tbditem_name Then
                    If eachZoneTreeNode.export Then
                        tbd2TreeNode.Nodes.Add(foundTreeNode)
                    Else
                        tbdTreeNode.Nodes.Add(foundTreeNode)
                    End If
                End If
            Next
            filteredReportModel.Nodes.Add(tbd2TreeNode)
            filteredZonesModel.Nodes.Add(tbdTreeNode)
        Next

        ' Each filtered model is shown only when the matching full model has nodes, so an empty
        ' report side keeps showing reportModel.
        If zonesModel.Nodes.Count > 0 Then tvwZones.Model = filteredZonesModel
        If reportModel.Nodes.Count > 0 Then tvwReportZones.Model = filteredReportModel

        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub

End Class
