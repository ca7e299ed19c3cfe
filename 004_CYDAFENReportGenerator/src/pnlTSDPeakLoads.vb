' Loads each given simulation file's zone groups and zones into an in-memory model, shows them in
' two trees (available zones grouped by file and group, and report zones listed flat under each
' file), and lets the user move zones between the trees by drag and drop. Populate must run first:
' it builds the model, both tree models and each item's node references, then restores a saved
' selection from XML if one exists. The drag handlers, the multiplier button and the name filter
' all edit that shared model and the export flag on each ZoneItem. IsValid checks the collected
' options before they are used.
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.Controls.Tree.NodeControls
Imports TasConv
Imports TSD
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text.RegularExpressions

Public Class pnlTSDPeakLoads

    ''' <summary>
    ''' Tree node that carries the model object it shows, so event handlers can get from a selected
    ''' node back to the file, group or zone behind it.
    ''' </summary>
    Public Class TreeItem
        Inherits Node
        ''' <summary>
        ''' Several nodes can point at the same ModelItem, for example one zone listed under two
        ''' groups, so check identity with Is rather than comparing node objects.
        ''' </summary>
        Public ModelItem As ModelItem

        Public Sub New(name As String, img As Image, item As ModelItem)
            Me.Text = name
            Me.Image = img
            Me.ModelItem = item
        End Sub

        ''' <summary>
        ''' Gives the zone's multiplier as text for display and an empty string for file and group
        ''' nodes or when no item is attached.
        ''' </summary>
        Public ReadOnly Property Multi As String
            Get
                If ModelItem Is Nothing Then
                    Return ""
                ElseIf ModelItem.Type = ModelItemType.Zone Then
                    Return CType(ModelItem, ZoneItem).factor.ToString()
                Else
                    Return ""
                End If
            End Get
        End Property
    End Class

    'models to store user selections (export or not exported)
    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

    ''' <summary>
    ''' Base of the selection model; Type is what the handlers switch on, and the base value is TSD
    ''' unless a subclass overrides it.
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
    ''' One loaded file: groups are keyed by group name and zones by zone GUID, so a zone listed in
    ''' several groups is stored once.
    ''' </summary>
    Public Class TSDItem
        Inherits ModelItem

        ''' <summary>
        ''' node is this file's node in the available-zones tree and node2 its node in the report
        ''' tree, so each tree gets its own file node.
        ''' </summary>
        Public node As TreeItem
        Public node2 As TreeItem
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)
        Public filepath As String

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A zone group inside one file; node is its single node in the available-zones tree, which is
    ''' removed when it empties and added back when a zone returns.
    ''' </summary>
    Public Class GroupItem
        Inherits ModelItem

        Public node As TreeItem
        Public tsd As TSDItem
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A zone that can be exported; the same class is read back from the saved XML, where only
    ''' name, GUID, factor and export are stored.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem

        ''' <summary>
        ''' Back-references to the file and groups are left out of the XML; a restored zone is
        ''' matched to a live one by guid instead.
        ''' </summary>
        <XmlIgnore>
        Public number As Integer
        <XmlElement("GUID")>
        Public guid As String
        <XmlIgnore>
        Public tsd As TSDItem
        <XmlIgnore>
        Public groups As New Dictionary(Of String, GroupItem)
        ''' <summary>
        ''' Multiplier applied to this zone in the report; it starts at 1 and is set from
        ''' currentMulti when the zone is moved into the report tree.
        ''' </summary>
        <XmlElement("Factor")>
        Public factor As Integer = 1
        <XmlElement("Export")>
        Public export As Boolean

        <XmlIgnore>
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
    End Class

    ''' <summary>
    ''' One entry per loaded file, in the order they were opened; both trees and the filter are
    ''' built from this list.
    ''' </summary>
    Public model As New List(Of TSDItem)
    ''' <summary>
    ''' The margins are kept in step with the text boxes by their ValueUpdated handlers, and IsValid
    ''' reads these fields rather than the boxes.
    ''' </summary>
    Public boilerMargin As Double = 0
    Public chillerMargin As Double = 0
    Public startDay As Integer = 1
    Public endDay As Integer = 365
    ''' <summary>
    ''' Last accepted multiplier from txtMulti; it stays at its old value when the typed text is
    ''' rejected.
    ''' </summary>
    Dim currentMulti As Integer = 1
    ''' <summary>
    ''' The full models hold the real tree state; the filtered models are rebuilt on each filter
    ''' change and only shown while a filter is active.
    ''' </summary>
    Dim zonesModel As New TreeModel
    Dim reportModel As New TreeModel
    Dim filteredZonesModel As New TreeModel
    Dim filteredReportModel As New TreeModel
    ''' <summary>
    ''' Set only while a drag started in this panel is running, so each DragOver can tell which tree
    ''' the drag came from.
    ''' </summary>
    Dim dragSource As TreeViewAdv

    ''' <summary>
    ''' Rebuilds everything from the given files and returns False after showing a message if any
    ''' file or saved XML fails to load.
    ''' </summary>
    Public Function Populate(tsdfiles As List(Of String)) As Boolean
        Try
            txtBoiler.Init(0, TasConv.UnitType.typePercentage)
            txtChiller.Init(0, TasConv.UnitType.typePercentage)
            txtStart.Text = "1"
            txtEnd.Text = "365"
            txtMulti.Text = "1"
            ' The model and both trees are cleared first, so calling this again replaces the
            ' earlier files instead of adding to them.
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()

            ' Hide options for Peak Loads Compare report
            If TypeField = reportEnums.ReportType.PeakLoadsComparison Then
                ' The comparison report doesn't use the cooling/heating output options, so they
                ' are hidden instead of being reset.
                chkOutputCooling.Visible = False
                chkOutputHeating.Visible = False
            End If

            ' An already-open document, if there is one, is used for the first file; every later
            ' file is opened fresh because rb is cleared in the Finally block.
            Dim rb As TSDDocument = tsdDoc
            ' With an empty list the current document's path is loaded; this adds to the caller's
            ' list itself.
            If tsdfiles.Count = 0 Then
                tsdfiles.Add(FilePath)
            End If

            For Each f In tsdfiles
                Try
                'opening a TSD several times in a row sometimes results in access denied error in TSDServer
                'so, release TSDServer first to ensure it is reopened every time, then reconnect
                If rb Is Nothing Then
                    rb = Nothing
                    ' Creating the document object goes through the retry helper because creation
                    ' can fail transiently, as the comment above explains.
                    CYDAFEN.Controls.Retry.RetryAction(Sub()
                                                        rb = New TSDDocumentClass()
                                                    End Sub,
                                                    5,
                                                    100)
                    ' Opening read-only failing becomes an exception, which ends the whole load
                    ' through the outer Catch.
                    If Not rb.openReadOnly(f) Then
                        Throw New Exception(FmtStr("TSDOpenError", f))
                    End If
                End If

                'create a TSDItem
                Dim tsdItem As New TSDItem()
                ' Display name is the last path segment; with either slash kind, "proj/site.tsd"
                ' gives "site.tsd".
                tsdItem.name = f.Replace("/", "\").Split("\").Last
                tsdItem.filepath = f
                model.Add(tsdItem)
                Dim gi As Integer = 1
                ' Group indices start at 1 and the loop stops at the first index that returns
                ' Nothing, so groups after a gap would not be read.
                While rb.SimulationData.GetZoneDataGroup(gi) IsNot Nothing
                    'Get existing or create GroupItem
                    Dim groupdata As ZoneDataGroup = rb.SimulationData.GetZoneDataGroup(gi)
                    Dim group As GroupItem
                    ' Groups are keyed by name, so two groups in one file with the same name merge
                    ' into one GroupItem.
                    If tsdItem.groups.ContainsKey(groupdata.name) Then
                        'Does Group exist in TSDItem?
                        group = tsdItem.groups(groupdata.name)
                    Else
                        'no, make it and add it
                        group = New GroupItem
                        group.name = groupdata.name
                        group.tsd = tsdItem
                        tsdItem.groups.Add(groupdata.name, group)
                    End If
                    'Now add each zone to the current group (if the zone isn't already in the group)
                    Dim zi As Integer = 1
                    ' Zones in each group are read the same way, from index 1 until GetZoneData
                    ' returns Nothing.
                    While groupdata.GetZoneData(zi) IsNot Nothing
                        'Check existing or create Zoneitem
                        Dim zonedata As ZoneData = groupdata.GetZoneData(zi)
                        Dim zone As ZoneItem
                        'Does zone exist in TSDItem?
                        If tsdItem.zones.ContainsKey(zonedata.zoneGUID) Then
                            ' A zone seen in an earlier group reuses its ZoneItem, so group
                            ' membership builds up on one object.
                            zone = tsdItem.zones.Item(zonedata.zoneGUID)
                        Else
                            'no, make it and add it
                            zone = New ZoneItem()
                            zone.number = zonedata.zoneNumber
                            zone.name = zonedata.name
                            zone.guid = zonedata.zoneGUID
                            zone.tsd = tsdItem
                            tsdItem.zones.Add(zone.guid, zone)
                        End If
                        'is this zone in this group?
                        If Not zone.groups.ContainsKey(group.name) Then
                            ' Links are kept both ways, zone to group and group to zone, so the
                            ' drag handlers can reach group nodes from a zone and zones from a
                            ' group.
                            zone.groups.Add(group.name, group)
                        End If
                        'is this group in this zone?
                        If Not group.zones.ContainsKey(zone.guid) Then
                            group.zones.Add(zone.guid, zone)
                        End If
                        zi += 1
                    End While
                    gi += 1
                End While
                'get unassigned zones
                Dim othergroup As New GroupItem
                ' Zones not found in any group above are collected into one extra group with a
                ' localized name.
                othergroup.name = reportGlobals.RM.GetString("pnlTSDPeakLoads_NoZoneGroup")
                othergroup.tsd = tsdItem
                gi = 1
                While rb.SimulationData.GetBuildingData.GetZoneData(gi) IsNot Nothing
                    Dim zdata As ZoneData = rb.SimulationData.GetBuildingData.GetZoneData(gi)
                    ' Building-level zones are walked by index from 1; only those whose GUID is
                    ' not yet known are created and put in the extra group.
                    Dim zone As ZoneItem = Nothing
                    If Not tsdItem.zones.ContainsKey(zdata.zoneGUID) Then
                        'zone not in TSDItem yet, so add it here
                        zone = New ZoneItem()
                        zone.number = zdata.zoneNumber
                        zone.name = zdata.name
                        zone.guid = zdata.zoneGUID
                        zone.tsd = tsdItem
                        tsdItem.zones.Add(zone.guid, zone)
                        zone.groups.Add(othergroup.name, othergroup)
                        othergroup.zones.Add(zone.guid, zone)
                    End If
                    gi += 1
                End While
                ' The extra group is added only when it got at least one zone, so files whose
                ' zones are all grouped show no empty group.
                If othergroup.zones.Count > 0 Then
                    tsdItem.groups.Add(othergroup.name, othergroup)
                End If
                Finally
                ' The shared document passed in from outside is not released here; only documents
                ' opened in this loop are.
                If rb IsNot Nothing AndAlso rb IsNot tsdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(rb)
                End If
                rb = Nothing
                End Try
            Next
            'now create model items
            For Each tsdItem In model
                ' Each file gets two separate nodes: ti goes into the available tree now, and ti2
                ' joins the report tree only once one of its zones is exported.
                Dim ti As New TreeItem(tsdItem.name, imgs.Images.Item("tsddoc"), tsdItem)
                Dim ti2 As New TreeItem(tsdItem.name, imgs.Images.Item("tsddoc"), tsdItem)
                tsdItem.node = ti
                tsdItem.node2 = ti2
                zonesModel.Nodes.Add(ti)
                ' A zone in several groups gets a separate node under each group, all pointing to
                ' the same ZoneItem.
                For Each gz In tsdItem.groups.Values
                    Dim groupNode As New TreeItem(gz.name, imgs.Images.Item("zonegroup"), gz)
                    gz.node = groupNode
                    ti.Nodes.Add(groupNode)
                    For Each z In gz.zones.Values
                        Dim zoneNode As New TreeItem(z.name, imgs.Images.Item("zone"), z)
                        groupNode.Nodes.Add(zoneNode)
                    Next
                Next
            Next
            'add Nodes to tree model
            tvwZones.Model = zonesModel
            ' The report tree starts empty; zones reach it only through the saved XML below or by
            ' dragging.
            tvwReportZones.Model = reportModel
            'Import previously saved report
            Try
                ' Any exception while reading or applying a saved file is reported as an XML error
                ' and makes Populate return False.
                For Each tsdItem In model
                    ' Builds the folder "Report XMLs" beside the file: for "proj\site.tsd" the
                    ' part before the last backslash is "proj", and inserting at that same index
                    ' appends, giving "proj\Report XMLs".
                    Dim xmlFileName As String = tsdItem.filepath.Replace("/", "\").Substring(0, tsdItem.filepath.Replace("/", "\").LastIndexOf("\")).Insert(tsdItem.filepath.Replace("/", "\").LastIndexOf("\"), "\Report XMLs")
                    Dim xmlFile As String
                    ' The saved file name depends on report type: "site.tsd" becomes "sitePL.xml"
                    ' for peak loads and "sitePLC.xml" for the comparison report.
                    If TypeField = reportEnums.ReportType.PeakLoads Then
                        xmlFile = tsdItem.filepath.Replace("\", "/").Split("/").Last.Replace(".tsd", "PL.xml")
                    Else
                        xmlFile = tsdItem.filepath.Replace("\", "/").Split("/").Last.Replace(".tsd", "PLC.xml")
                    End If

                    If File.Exists(xmlFileName.Insert(xmlFileName.Length, "\" + xmlFile)) = True Then
                        ' The reader is closed in Finally, so the file is released even when
                        ' deserializing throws.
                        Dim sr As StreamReader = New StreamReader(xmlFileName.Insert(xmlFileName.Length, "\" + xmlFile))
                        Dim savedReport As PeakLoadsXMLItem = Nothing
                        Try
                            Dim xmlNwSerializer As XmlSerializer = New XmlSerializer(GetType(PeakLoadsXMLItem))
                            savedReport = CType(xmlNwSerializer.Deserialize(sr), PeakLoadsXMLItem)
                        Finally
                            sr.Close()
                        End Try
                        ' Import settings from XML file
                        Dim previousZones As New Dictionary(Of String, ZoneItem)

                        ' A saved list holding the same GUID twice makes Add throw, which ends up
                        ' as the XML error message.
                        For Each savedZone As ZoneItem In savedReport.PeakLoadsZoneItemList
                            previousZones.Add(savedZone.guid, savedZone)
                        Next

                        ' Options are taken from every saved file found, so with several files the
                        ' last one read sets the text boxes.
                        txtStart.Text = savedReport.startDay.ToString
                        txtEnd.Text = savedReport.endDay.ToString
                        txtBoiler.Text = savedReport.HeatingDesignMargin.ToString
                        txtChiller.Text = savedReport.CoolingDesignMargin.ToString
                        ' The output flags are restored only for the peak loads report, matching
                        ' the checkboxes being hidden for the comparison report.
                        If TypeField = reportEnums.ReportType.PeakLoads Then
                            chkOutputCooling.Checked = savedReport.OutputCoolingLoads
                            chkOutputHeating.Checked = savedReport.OutputHeatingLoads
                        End If

                        Dim newZones As New List(Of ZoneItem)

                        ' AllNodes can show the same zone under several group nodes, so newZones
                        ' makes sure each zone is marked and moved only once.
                        For Each node In tvwZones.AllNodes
                            Dim item As pnlTSDPeakLoads.ModelItem = CType(node.Tag, TreeItem).ModelItem
                            If item.Type = pnlTSDPeakLoads.ModelItemType.Zone Then
                                Dim zitem As pnlTSDPeakLoads.ZoneItem = CType(item, ZoneItem)
                                ' A matched zone becomes exported and takes its saved factor;
                                ' zones not in the saved list keep the values set when they were
                                ' created.
                                If previousZones.ContainsKey(zitem.guid) And Not newZones.Contains(zitem) Then
                                    zitem.export = True
                                    zitem.factor = previousZones(zitem.guid).factor
                                    newZones.Add(zitem)
                                End If
                            End If
                        Next

                        ' Moves each restored zone the same way a drag into the report tree does,
                        ' removing its nodes from every group and adding one node under the file's
                        ' report node.
                        For Each z In newZones
                            For Each zgroupItem As GroupItem In z.groups.Values
                                Dim zgroup As TreeItem = zgroupItem.node
                                ' Walks the children backwards and stops at the first match, since
                                ' each group holds at most one node for a given zone.
                                For twi = zgroup.Nodes.Count - 1 To 0 Step -1
                                    'Expression used to remove node from tree view model
                                    Dim childNode As pnlTSDPeakLoads.TreeItem = CType(zgroup.Nodes(twi), TreeItem)
                                    If childNode.ModelItem Is z Then
                                        zgroup.Nodes.Remove(childNode)
                                        Exit For
                                    End If
                                Next
                                ' A group left empty is taken off its file node; it stays linked
                                ' in gz.node so a later drag back can add it again.
                                If zgroup.Nodes.Count = 0 Then
                                    'Remove parent node of above zone if no more zones
                                    zgroup.Parent.Nodes.Remove(zgroup)
                                End If
                            Next
                            Dim ti As New pnlTSDPeakLoads.TreeItem(z.name, imgs.Images.Item("zone"), z)
                            z.tsd.node2.Nodes.Add(ti)
                            ' The file's report node is added to the report tree only once, on its
                            ' first exported zone.
                            If Not reportModel.Nodes.Contains(z.tsd.node2) Then
                                reportModel.Nodes.Add(z.tsd.node2)
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(RM.GetString("Error_XMLTSD"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            ' Opens the nodes at Level 1 in the available tree so their children are shown after
            ' loading.
            For Each node In tvwZones.AllNodes
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next
            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Checks in a fixed order and stops at the first failure, showing its message and, for day and
    ''' output fields, putting back a default value.
    ''' </summary>
    Public Function IsValid() As Boolean
        'show a messagebox describing which data failed validation
        If reportModel.Nodes.Count = 0 Then
            MsgBox(RM.GetString("STR_NoZones"))
            Return False
        End If
        ' The margins are checked from the fields that the text-box handlers keep updated, not by
        ' parsing the boxes again.
        If boilerMargin < 0 Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_NegativeBoilerMargin"))
            Return False
        End If
        If chillerMargin < 0 Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_NegativeChillerMargin"))
            Return False
        End If
        ' Both days must parse as whole numbers before any range check; "abc" in the start box
        ' shows the invalid-start message and resets it to 1.
        Dim insertStartDay As Integer
        If Integer.TryParse(txtStart.Text, insertStartDay) = False Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_InvalidStartDay"))
            txtStart.Text = "1"
            Return False
        End If
        Dim insertEndDay As Integer
        If Integer.TryParse(txtEnd.Text, insertEndDay) = False Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_InvalidEndDay"))
            txtEnd.Text = "365"
            Return False
        End If
        ' The allowed range is 1 to 365 and start must not be after end; start 200 with end 100
        ' resets both boxes to their full-year defaults.
        If insertStartDay < 1 Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_InvalidStartDay"))
            txtStart.Text = "1"
            Return False
        End If
        If insertEndDay > 365 Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_InvalidEndDay"))
            txtEnd.Text = "365"
            Return False
        End If
        If insertEndDay < insertStartDay Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_StartDayAfterEndDay"))
            txtStart.Text = "1"
            txtEnd.Text = "365"
            Return False
        End If
        ' At least one of the two output types must be chosen; when both are off, both are checked
        ' again before returning False.
        If chkOutputCooling.Checked = False And chkOutputHeating.Checked = False Then
            MsgBox(RM.GetString("pnlTSDPeakZones_NoOutput"))
            chkOutputCooling.Checked = True
            chkOutputHeating.Checked = True
            Return False
        End If

        Return True
    End Function

#Region "Treeview Events"
    ''' <summary>
    ''' Dropping on the available tree takes zones out of the report: it collects the zones behind
    ''' the nodes selected in the report tree, then puts each exported one back under its groups.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop
        Dim zonestoAdd As New List(Of ZoneItem)
        For Each node In tvwReportZones.SelectedNodes
            Dim item As ModelItem = CType(node.Tag, TreeItem).ModelItem
            Select Case item.Type
                Case ModelItemType.TSD
                    ' Without a filter a file node means all its zones; with a filter only the
                    ' zones shown under it in the filtered tree are taken, so hidden zones stay in
                    ' the report.
                    If txtFilter.Text = "" Then
                        Dim tsdItem As TSDItem = CType(item, TSDItem)
                        For Each z In tsdItem.zones.Values
                            If zonestoAdd.Contains(z) = False Then
                                zonestoAdd.Add(z)
                            End If
                        Next
                    Else
                        For Each child In node.Children
                            Dim z As ZoneItem = CType(CType(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If zonestoAdd.Contains(z) = False Then
                                zonestoAdd.Add(z)
                            End If
                        Next
                    End If

                Case ModelItemType.Zone
                    Dim z As ZoneItem = CType(item, ZoneItem)
                    If zonestoAdd.Contains(z) = False Then
                        zonestoAdd.Add(z)
                    End If
            End Select
        Next
        For Each z In zonestoAdd
            ' Zones not marked as exported are skipped, so each zone is moved at most once.
            If z.export = True Then
                For Each zGroupItem As GroupItem In z.groups.Values
                    Dim zGroup As TreeItem = zGroupItem.node

                    ' A group node removed when it emptied is put back under the file node before
                    ' the zone's node is added again.
                    If z.tsd.node.Nodes.Contains(zGroup) = False Then
                        z.tsd.node.Nodes.Add(zGroup)
                    End If
                    Dim ti As New TreeItem(z.name, imgs.Images.Item("zone"), z)
                    zGroup.Nodes.Add(ti)
                Next
                'Remove node from report model
                Dim nodeToRemove As TreeItem = Nothing
                ' Finds this zone's node among the file's report children by the ModelItem it
                ' carries.
                For Each childNode As TreeItem In z.tsd.node2.Nodes
                    If childNode.ModelItem Is z Then
                        nodeToRemove = childNode
                        Exit For
                    End If
                Next
                ' Clears the export flag; the factor is left as it was until the zone is dragged
                ' into the report again.
                z.tsd.node2.Nodes.Remove(nodeToRemove)
                z.export = False
                ' The file node leaves the report tree once its last zone has left.
                If z.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(z.tsd.node2)
                End If
            End If
        Next

        ' When a filter is active the filtered trees are rebuilt so both views show the new export
        ' state.
        If txtFilter.Text <> "" Then
            Dim fcolZones As Collection = filterUsingString(txtFilter.Text)
            filterTreeView(fcolZones)
        End If
    End Sub
    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        ' Allows a move only when the drag started in the report tree, so dropping a tree onto
        ' itself does nothing.
        If dragSource Is tvwReportZones Then e.Effect = DragDropEffects.Move
    End Sub
    Private Sub tvwZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag
        ' dragSource is set just around the drag call, so DragOver only sees it while this drag is
        ' running.
        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
    ''' <summary>
    ''' Dropping on the report tree adds zones: a file node gives all its zones (or only the visible
    ''' ones under a filter), a group node its zones and a zone node itself, with each zone
    ''' collected once.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop
        Dim zonestoAdd As New List(Of ZoneItem)
        For Each node In tvwZones.SelectedNodes
            Dim item As ModelItem = CType(node.Tag, TreeItem).ModelItem
            Select Case item.Type
                Case ModelItemType.TSD
                    If txtFilter.Text = "" Then
                        Dim tsdItem As TSDItem = CType(item, TSDItem)
                        For Each z In tsdItem.zones.Values
                            If zonestoAdd.Contains(z) = False Then
                                zonestoAdd.Add(z)
                            End If
                        Next
                    Else
                        For Each child In node.Children
                            Dim z As ZoneItem = CType(CType(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If zonestoAdd.Contains(z) = False Then
                                zonestoAdd.Add(z)
                            End If
                        Next
                    End If
                Case ModelItemType.Group
                    Dim gz As GroupItem = CType(item, GroupItem)
                    For Each z In gz.zones.Values
                        If zonestoAdd.Contains(z) = False Then
                            zonestoAdd.Add(z)
                        End If
                    Next
                Case ModelItemType.Zone
                    Dim z As ZoneItem = CType(item, ZoneItem)
                    If zonestoAdd.Contains(z) = False Then
                        zonestoAdd.Add(z)
                    End If
            End Select
        Next
        For Each z In zonestoAdd
            ' Zones already in the report are skipped, so dropping them again does not change
            ' their factor.
            If z.export = False Then
                'remove old nodes
                For Each zGroupItem As GroupItem In z.groups.Values
                    Dim zGroup As TreeItem = zGroupItem.node
                    ' Backwards loop with an early exit, the same removal as in Populate, repeated
                    ' for each group the zone belongs to.
                    For twi = zGroup.Nodes.Count - 1 To 0 Step -1

                        'Get the child node.
                        Dim childNode As pnlTSDPeakLoads.TreeItem = CType(zGroup.Nodes(twi), TreeItem)

                        If childNode.ModelItem Is z Then

                            zGroup.Nodes.Remove(childNode)
                            Exit For
                        End If
                    Next
                    'Remove parent node of above zone if no more zones
                    If zGroup.Nodes.Count = 0 Then
                        ' An emptied group node is detached from its file node; GroupItem.node
                        ' still points to it for later re-adding.
                        zGroup.Parent.Nodes.Remove(zGroup)
                    End If
                Next
                'add nodes to cleared nodes
                Dim ti As New TreeItem(z.name, imgs.Images.Item("zone"), z)
                ' A zone takes the current multiplier when it enters the report; with currentMulti
                ' 3 every zone dropped now gets factor 3.
                z.factor = currentMulti
                z.tsd.node2.Nodes.Add(ti)
                z.export = True
                ' The file's report node is added the first time one of its zones is exported.
                If Not reportModel.Nodes.Contains(z.tsd.node2) Then
                    reportModel.Nodes.Add(z.tsd.node2)
                End If
            End If
        Next

        If txtFilter.Text <> "" Then
            Dim fcolZones As Collection = filterUsingString(txtFilter.Text)
            filterTreeView(fcolZones)

        End If
        ' Expanded after every drop so newly added zones are visible.
        tvwReportZones.ExpandAll()
    End Sub
    ''' <summary>
    ''' Mirror of the other DragOver: only drags that started in the available tree are accepted
    ''' here.
    ''' </summary>
    Private Sub tvwReportZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then e.Effect = DragDropEffects.Move
    End Sub

    Private Sub tvwReportZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub
#End Region

#Region "TextBox Events"
    ''' <summary>
    ''' Keeps boilerMargin equal to the SI value read from the unit text box each time that value
    ''' updates.
    ''' </summary>
    Private Sub txtBoiler_ValueUpdated(sender As Object, e As EventArgs) Handles txtBoiler.ValueUpdated
        boilerMargin = txtBoiler.GetTasUnit.GetSIVal
    End Sub

    Private Sub txtChiller_ValueUpdated(sender As Object, e As EventArgs) Handles txtChiller.ValueUpdated
        chillerMargin = txtChiller.GetTasUnit.GetSIVal
    End Sub

    ''' <summary>
    ''' Only whole numbers of 1 or more are accepted; "2" sets currentMulti to 2, while "0" or "x"
    ''' shows a message, returns focus to the box and leaves currentMulti unchanged.
    ''' </summary>
    Private Sub txtMulti_Leave(sender As Object, e As EventArgs) Handles txtMulti.Leave
        Dim holdingMulti As Integer
        If Not Integer.TryParse(txtMulti.Text, holdingMulti) Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_InvalidInput"))
            txtMulti.Focus()
        ElseIf holdingMulti < 1 Then
            MsgBox(RM.GetString("pnlTSDPeakLoads_NegativeMulti"))
            txtMulti.Focus()
        Else
            currentMulti = holdingMulti
            txtMulti.Text = currentMulti.ToString
        End If
    End Sub

#End Region

#Region "button events"
    ''' <summary>
    ''' Sets currentMulti as the factor of every zone node selected in the report tree; file nodes
    ''' in the selection are ignored.
    ''' </summary>
    Private Sub btnMulti_Click(sender As Object, e As EventArgs) Handles btnMulti.Click
        For Each node In tvwReportZones.SelectedNodes
            Dim item As TreeItem = CType(node.Tag, TreeItem)
            If item.ModelItem.Type = ModelItemType.Zone Then
                Dim z As ZoneItem = CType(item.ModelItem, ZoneItem)
                z.factor = currentMulti
            End If
        Next
        ' The factor is changed on the model objects only, so the tree is redrawn to show the new
        ' Multi values.
        tvwReportZones.Refresh()
    End Sub
#End Region

    ''' <summary>
    ''' Replaces designer text with localized strings, including headers for both tree columns shown
    ''' in the report tree.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        lblTSDZones.Text = RM.GetString("pnlTSDPeakLoads_lblTSDZones")
        grpOptions.Text = RM.GetString("pnlTSDPeakLoads_grpOptions")
        lblStart.Text = RM.GetString("pnlTSDPeakLoads_lblStart")
        lblEnd.Text = RM.GetString("pnlTSDPeakLoads_lblEnd")
        lblBoiler.Text = RM.GetString("pnlTSDPeakLoads_lblBoiler")
        lblChiller.Text = RM.GetString("pnlTSDPeakLoads_lblChiller")
        grpZones.Text = RM.GetString("pnlTSDPeakLoads_grpZones")
        grpReportZones.Text = RM.GetString("pnlTSDPeakLoads_grpReportZones")
        tvwZones.Columns(0).Header = RM.GetString("pnlTSDPeakLoads_tvwZones_Col1")
        tvwReportZones.Columns(0).Header = RM.GetString("pnlTSDPeakLoads_tvwReportZones_Col1")
        tvwReportZones.Columns(1).Header = RM.GetString("pnlTSDPeakLoads_tvwReportZones_Col2")
        lblMulti.Text = RM.GetString("pnlTSDPeakLoads_lblMulti")
        btnMulti.Text = RM.GetString("pnlTSDPeakLoads_btnMulti")
        chkOutputHeating.Text = RM.GetString("pnlTSDPeakLoads_chkOutputHeating")
        chkOutputCooling.Text = RM.GetString("pnlTSDPeakLoads_chkOutputCooling")
        lblFilter.Text = RM.GetString("pnlTSDPeakLoads_lblFilter")

    End Sub

#Region "filter text field"
    ''' <summary>
    ''' Clearing the filter puts back the full models, whose state the drag handlers kept current,
    ''' and expands them as Populate does.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each node In tvwZones.AllNodes
                If node.Level = 1 Then
                    node.IsExpanded = True
                End If
            Next
        Else

            Dim fcol As Collection = filterUsingString(txtFilter.Text)
            filterTreeView(fcol)
        End If

    End Sub

    ''' <summary>
    ''' Returns every zone, from all files, whose name contains the text, ignoring case; the text is
    ''' escaped, so characters such as "." or "(" match themselves and "off" matches "Office 2".
    ''' </summary>
    Public Function filterUsingString(str As String) As Collection
        Dim statement = str
        Dim zoneItemCollection As New Collection
        For Each t In model
            For Each z In t.zones.Values
                Dim matcher As New Regex(Regex.Escape(statement), RegexOptions.IgnoreCase)
                Dim result As Boolean = matcher.IsMatch(z.name)
                If result Then
                    zoneItemCollection.Add(z)
                End If
            Next
        Next

        Return zoneItemCollection
    End Function

    ''' <summary>
    ''' Builds flat filtered trees with no group level: for each file, matching exported zones go
    ''' under a new report-side file node and the other matches under a new available-side file
    ''' node.
    ''' </summary>
    Public Sub filterTreeView(foundZoneNodes As Collection)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()
        For Each tsdItem In model
            ' Zones are matched to the file item they were read from.
            Dim name As String = tsdItem.name.Replace("/", "\").Split("\").Last
            Dim toAddFiltered As New TreeItem(tsdItem.name, imgs.Images.Item("TSDDoc"), tsdItem)
            Dim toAddCurrent As New TreeItem(tsdItem.name, imgs.Images.Item("TSDDoc"), tsdItem)
            ' Fresh nodes are made for each zone, so the full models keep their own nodes and are
            ' untouched by filtering.
            For Each zone As ZoneItem In foundZoneNodes
                Dim toAdd As New TreeItem(zone.name, imgs.Images.Item("Zone"), zone)
                If zone.tsd Is tsdItem Then
                    If zone.export = True Then
                        toAddCurrent.Nodes.Add(toAdd)
                    Else
                        toAddFiltered.Nodes.Add(toAdd)
                    End If
                End If
            Next
            ' A file node is added to both filtered trees even when none of its zones match, so
            ' every file stays visible while filtering.
            filteredReportModel.Nodes.Add(toAddCurrent)
            filteredZonesModel.Nodes.Add(toAddFiltered)
        Next
        ' The filtered model is shown only if the matching full model has nodes, so an empty
        ' report tree stays on the empty full model.
        If zonesModel.Nodes.Count > 0 Then
            tvwZones.Model = filteredZonesModel
        End If
        If reportModel.Nodes.Count > 0 Then
            tvwReportZones.Model = filteredReportModel
        End If
        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub

#End Region

End Class
