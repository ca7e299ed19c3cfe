' Builds a daylight report selection panel from the daylighting calculations in one T3D document,
' and keeps two trees of that data side by side. _populate opens the document, builds an in-memory
' hierarchy of T3D, calculation, zone group and zone items, and fills the available tree with
' every zone. Dragging between the trees flips each zone's export flag and moves its node,
' creating or pruning parent nodes as needed. Choices and per-zone base daylight factors are
' restored from an XML file beside the T3D when it exists, and are written back by IsValid. A text
' filter shows cloned copies of matching nodes that share the same model items.
Imports CYDAFEN.Controls.Tree.NodeControls
Imports CYDAFEN.Controls.Tree
Imports System.IO
Imports TAS3D

''' <summary>
''' Panel holding the model and both tree models. Each TreeModel node wraps a ModelItem, and all
''' lookups match nodes to items by reference, so a ModelItem must stay the same object for as long
''' as it is shown.
''' </summary>
Public Class pnlDaylightReport
    ''' <summary>
    ''' Root list of the hierarchy; _populate clears it and adds a single T3DItem, which later code
    ''' reaches through model.First.
    ''' </summary>
    Public model As List(Of T3DItem) = New List(Of T3DItem)()
    Dim TypeField As reportEnums.ReportType
    ''' <summary>
    ''' Value that btnMulti_Click writes into the selected zones. It starts at 2 and changes only
    ''' when txtBaseDF is left holding a valid, non-negative number.
    ''' </summary>
    Dim currentBaseDF As Single = 2
    ''' <summary>
    ''' Tree node carrying the ModelItem it displays. Several nodes can share one ModelItem: the
    ''' library node, the report node and any filtered clones.
    ''' </summary>
    Public Class TreeItem
        Inherits Node

        Public ModelItem As ModelItem

        Public Sub New(name As String, img As Drawing.Image, item As ModelItem)
            Me.Text = name
            Me.Image = img
            ModelItem = item
        End Sub

        ''' <summary>
        ''' Text of a zone's base daylight factor, so a zone with baseDF 2.5 gives "2.5". Nodes with
        ''' no item and nodes for T3D, calculation or group items give an empty string.
        ''' </summary>
        Public ReadOnly Property BaseDF As String
            Get
                If ModelItem Is Nothing Then
                    Return ""
                End If
                If ModelItem.Type = ModelItemType.Zone Then
                    Return CType(ModelItem, ZoneItem).baseDF.ToString()
                Else
                    Return ""
                End If
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Root object written to and read from the saved XML. Only the name, GUID, base DF and export
    ''' fields reach the file, because every back-reference and node field is marked XmlIgnore.
    ''' </summary>
    <Serializable>
    <Xml.Serialization.XmlRoot("DaylightReportModelData")>
    Public Class DaylightReportModelData
        <Xml.Serialization.XmlElement("T3DItems")>
        Public T3DItems As List(Of T3DItem)
        <Xml.Serialization.XmlElement("DFDisplayOption")>
        Public DisplayOption As DaylightDisplayOption
        ''' <summary>
        ''' Defaults used when a file lacks the elements: an empty T3D list, and daylight factor as
        ''' the display option.
        ''' </summary>
        Public Sub New()
            T3DItems = New List(Of T3DItem)()
            DisplayOption = DaylightDisplayOption.DaylightFactor
        End Sub
    End Class
    ''' <summary>
    ''' One daylighting calculation. Only its name and groups are serialized, so t3d, node and node2
    ''' must be set again by code after loading.
    ''' </summary>
    <Serializable>
    Public Class CalculationItem
        Inherits ModelItem
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Calculation
            End Get
        End Property
        <Xml.Serialization.XmlElement("Groups")>
        Public groups As List(Of GroupItem) = New List(Of GroupItem)
        <Xml.Serialization.XmlIgnore()>
        Public t3d As T3DItem
        <Xml.Serialization.XmlIgnore()>
        Public node As TreeItem
        <Xml.Serialization.XmlIgnore()>
        Public node2 As TreeItem
    End Class

    ''' <summary>
    ''' Base of the hierarchy. Callers branch on the overridable Type property in Select Case
    ''' statements instead of testing the runtime class.
    ''' </summary>
    Public Class ModelItem
        Public Overridable ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.T3D
            End Get
        End Property
        <Xml.Serialization.XmlElement("Name")>
        Public name As String
    End Class

    ''' <summary>
    ''' A zone set within a calculation. The calculation back-reference is what the move methods use
    ''' to find or create the group's parent node.
    ''' </summary>
    <Serializable>
    Public Class GroupItem
        Inherits ModelItem
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
        <Xml.Serialization.XmlIgnore()>
        Public calculation As CalculationItem
        <Xml.Serialization.XmlElement("Zones")>
        Public zones As New List(Of ZoneItem)
        <Xml.Serialization.XmlIgnore()>
        Public node As TreeItem
        <Xml.Serialization.XmlIgnore()>
        Public t3d As T3DItem
    End Class
    ''' <summary>
    ''' One zone under one group. The GUID is the key used to match saved zones on restore, and
    ''' export is True while the zone sits in the report tree.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem
        ''' <summary>
        ''' Type is computed, so XmlIgnore keeps it out of the file; the other item types leave it
        ''' to the serializer's own handling of read-only properties.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Public ReadOnly Overrides Property Type As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
        ''' <summary>
        ''' Back-reference to the owning group. _populate sets it while building the library tree,
        ''' and the move and remove methods depend on it being set.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Public group As GroupItem
        <Xml.Serialization.XmlElement("GUID")>
        Public guid As String
        <Xml.Serialization.XmlIgnore()>
        Public t3d As T3DItem
        <Xml.Serialization.XmlIgnore()>
        Public groups As New Dictionary(Of String, GroupItem)
        <Xml.Serialization.XmlElement("Base_Daylight_Factor")>
        Public baseDF As Single
        ''' <summary>
        ''' Read by tvw_DaylightCalcWarning to colour zone nodes.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()>
        Public hasDaylightCalculation As Boolean = False
        <Xml.Serialization.XmlElement("Export")>
        Public export As Boolean
    End Class

    Public Class DaylightCalculationItem
        Inherits ModelItem
        Public zones As New List(Of ZoneItem)
    End Class
    ''' <summary>
    ''' Top of the hierarchy, named after the T3D file without its extension; that name is the key
    ''' when saved data is matched on restore.
    ''' </summary>
    <Serializable>
    Public Class T3DItem
        Inherits ModelItem
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.T3D
            End Get
        End Property
        <Xml.Serialization.XmlElement("Calculations")>
        Public calculations As New List(Of CalculationItem)
        <Xml.Serialization.XmlIgnore()>
        Public node As TreeItem
        <Xml.Serialization.XmlIgnore()>
        Public node2 As TreeItem
    End Class

    ''' <summary>
    ''' Designer constructor. It localises the labels and defaults the display option to lux; a
    ''' saved display option replaces that default once restored.
    ''' </summary>
    Public Sub New()
        InitializeComponent() 'This call is required by the designer.

        lblTSDZones.Text = reportGlobals.RM.GetString("pnlTSDAnnualLoads_lblTSDZones")
        grpZones.Text = reportGlobals.RM.GetString("pnlTSDAnnualLoads_grpZones")
        grpReportZones.Text = reportGlobals.RM.GetString("pnlTSDAnnualLoads_grpReportZones")
        tvwZones.Columns.Item(0).Header = reportGlobals.RM.GetString("pnlTSDAnnualLoads_tvwZones_Col1")
        tvwReportZones.Columns.Item(0).Header = reportGlobals.RM.GetString("pnlTSDAnnualLoads_tvwReportZones_Col1")
        tvwReportZones.Columns.Item(1).Header = reportGlobals.RM.GetString("pnlDaylightFactorRanges_lblBaseDF")
        lblBaseDF.Text = reportGlobals.RM.GetString("pnlDaylightFactorRanges_lblBaseDF")
        btnMulti.Text = reportGlobals.RM.GetString("pnlTSDAnnualLoads_btnMulti")
        lblFilter.Text = reportGlobals.RM.GetString("pnlDaylightFactorRanges_lblFilter")
        grpDisplayOptions.Text = reportGlobals.RM.GetString("pnlDaylightReport_grpDisplayOptions")
        radDF.Text = reportGlobals.RM.GetString("pnlDaylightReport_radDF")
        radLux.Text = reportGlobals.RM.GetString("pnlDaylightReport_radLux")
        radLux.Checked = True
        txtRedTextNotification.Text = reportGlobals.RM.GetString("pnlDaylightReport_txtRedTextNotification")
    End Sub
    ''' <summary>
    ''' Typed constructor. It stores the report type but skips the localised captions and the
    ''' default lux selection made by the parameterless constructor.
    ''' </summary>
    Public Sub New(type As reportEnums.ReportType)
        InitializeComponent() 'This call is required by the designer.
        TypeField = type
    End Sub
    ''' <summary>
    ''' zonesModel is the available zones tree and reportModel is the zones chosen for the report;
    ''' both always hold the full hierarchy.
    ''' </summary>
    Private zonesModel As TreeModel = New TreeModel()
    Private reportModel As TreeModel = New TreeModel()
    ''' <summary>
    ''' Rebuilt on every filter pass, and holding only clones of nodes from the two main models.
    ''' </summary>
    Private filteredZonesModel As TreeModel = New TreeModel()
    Private filteredReportModel As TreeModel = New TreeModel()
    ''' <summary>
    ''' The file Populate was given. The saved XML path is derived from it.
    ''' </summary>
    Private Property LastT3DPath As String
    ' Method to populate the form with items from the model
    Public Function Populate(t3dfiles As List(Of String)) As Boolean
        ' Under a debugger, exceptions propagate to the caller; otherwise they are shown in a
        ' message box and False is returned. _populate's own Boolean result is not read, so its
        ' internally handled errors still end with True here.
        Try
            _populate(t3dfiles)
            AutosizeTreeViewColumns()
        Catch ex As Exception
            If System.Diagnostics.Debugger.IsAttached Then
                Throw ex
            Else
                MessageBox.Show(ex.Message, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End Try
        Return True
    End Function

    Private Sub AutosizeTreeViewColumns()
    End Sub

    Private Function _populate(t3dfiles As Generic.List(Of String)) As Boolean
        ' The box shows currentBaseDF, the value that Set applies. It changes when the box is left
        ' with a valid entry.
        txtBaseDF.Text = currentBaseDF.ToString
        ' Clears the model and both trees so that repeated calls do not stack a second T3D on the
        ' first.
        model.Clear()
        zonesModel.Nodes.Clear()
        reportModel.Nodes.Clear()
        ' Reuses the globally held document when there is one. Otherwise a new document object is
        ' created through the retry helper and opened from the given path.
        Dim doc As TAS3D.T3DDocument = reportGlobals.t3dDoc
        Try

            'all t3ds are open as disconnected documents
            'daylighting calculations are stored only on the first t3d without an undo point
            'thus we can only open 1 t3d, all others give no access to daylighting calculations making this pointless
            Dim t3d As String
            ' Only the first path is read. An empty list throws here, and the outer handler
            ' reports that error and returns False.
            t3d = t3dfiles(0) 'should only be 1
            ' Recorded before anything else can fail, because ReadSavedReportModel and
            ' SaveDaylightReportInputs derive the XML path from it.
            LastT3DPath = t3d
            If doc Is Nothing Then
                doc = Nothing
                CYDAFEN.Controls.Retry.RetryAction(Sub()
                                                    doc = New TAS3D.T3DDocument
                                                End Sub, 5, 100)
                ' A failed open becomes an exception with a formatted message, which the outer
                ' handler shows.
                If Not doc.Open(t3d) Then
                    Throw New Exception(reportGlobals.FmtStr("T3DOpenError", t3d))
                End If
            End If
            Dim t3dEntry As New T3DItem
            t3dEntry.name = IO.Path.GetFileNameWithoutExtension(t3d)
            model.Add(t3dEntry)
            'get the all daylighting calculations and zones
            Dim t3dcalcs As Generic.List(Of WrLW_Calculation)
            ' An access violation while reading calculations is treated as having none, so the
            ' tree then shows only the T3D node.
            Try
                t3dcalcs = pnlDaylightFactorRanges.GetDaylightCalculations(doc)
            Catch ae As AccessViolationException
                t3dcalcs = New List(Of WrLW_Calculation)
            End Try
            ' Maps each wrapped zone to an entry whose OriginalZoneSet is the zone set it belongs
            ' to; grouping below compares those sets.
            Dim zoneSetLookup = pnlDaylightFactorRanges.CreateZone_ZoneSetLookup(doc)
            For Each calc As WrLW_Calculation In t3dcalcs
                Dim dci As New CalculationItem
                dci.name = calc.name
                dci.t3d = t3dEntry
                ' Two nodes are made per calculation and kept on the item. Group nodes are
                ' attached to dci.node here, but the nodes placed in zonesModel are built
                ' separately after this loop.
                Dim t3ditem_dci_node As New TreeItem(dci.name, imgs.Images("calculation"), dci)
                Dim t3ditem2_dci_node As New TreeItem(dci.name, imgs.Images("calculation"), dci)
                dci.node = t3ditem_dci_node
                dci.node2 = t3ditem2_dci_node

                ' model.First is t3dEntry, added just above.
                model.First.calculations.Add(dci)
                'get zone sets
                Dim zds = DaylightingMod.ExtractZonesFromCalculation(calc, DaylightingMod.GetAllZonesInFile(doc))
                Dim zoneGroups As New List(Of zoneSet)
                ' Collects the distinct zone sets in the order zones first reach them. Zones A and
                ' B in set S1 and zone C in S2 give the groups [S1, S2].
                For Each zd As Zone In zds
                    Dim zdw As New ZoneWrapper(zd)
                    Dim zdsw = zoneSetLookup(zdw)
                    If Not zoneGroups.Contains(zdsw.OriginalZoneSet) Then
                        zoneGroups.Add(zdsw.OriginalZoneSet)
                    End If
                Next
                'create groups of zones
                For Each zs As zoneSet In zoneGroups
                    Dim groupEntry As New GroupItem
                    groupEntry.name = zs.name
                    groupEntry.t3d = t3dEntry
                    groupEntry.calculation = dci
                    dci.groups.Add(groupEntry)
                    Dim groupItemNode As New TreeItem(groupEntry.name, imgs.Images("zonegroup"), groupEntry)
                    groupEntry.node = groupItemNode
                    dci.node.Nodes.Add(groupItemNode)
                    ' Each distinct set scans all of the calculation's zones and keeps those whose
                    ' set is that same object, so each zone lands in exactly one group per
                    ' calculation. A zone used by two calculations becomes two separate ZoneItems.
                    For Each zd As Zone In zds
                        Dim zdw As New ZoneWrapper(zd)
                        If zoneSetLookup(zdw).OriginalZoneSet Is zs Then
                            Dim zonei As New ZoneItem
                            zonei.name = zd.name
                            zonei.guid = zd.GUID
                            ' zonei.group is not set here; it is assigned when the library tree is
                            ' built below.
                            zonei.t3d = t3dEntry
                            groupEntry.zones.Add(zonei)
                            Dim groupItemZoneNode As New TreeItem(zonei.name, imgs.Images("zone"), zonei)
                            groupItemNode.Nodes.Add(groupItemZoneNode)
                        End If
                    Next
                Next
            Next

            ' The library tree is built from the finished model, so every zone starts there with
            ' export False until saved data says otherwise.
            Dim t3nodeitem As New TreeItem(t3dEntry.name, imgs.Images("t3dIcon"), t3dEntry)
            zonesModel.Nodes.Add(t3nodeitem)
            t3dEntry.node = t3nodeitem
            t3dEntry.node2 = New TreeItem(t3dEntry.name, imgs.Images("t3dIcon"), t3dEntry)
            For Each cal In t3dEntry.calculations
                Dim caln As New TreeItem(cal.name, imgs.Images("calculation"), cal)
                t3nodeitem.Nodes.Add(caln)
                For Each zonegr In cal.groups
                    Dim zonegrn As New TreeItem(zonegr.name, imgs.Images("zonegroup"), zonegr)
                    caln.Nodes.Add(zonegrn)
                    For Each zoneEntry In zonegr.zones
                        Dim zonen As New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
                        ' Sets the back-reference that later moves rely on to reach the group and
                        ' its calculation.
                        zoneEntry.group = zonegr
                        zonegrn.Nodes.Add(zonen)
                    Next
                Next
            Next
            ' When a saved file exists, export flags and base DF values are copied in, and both
            ' trees are rebuilt from them.
            Dim savedModel = ReadSavedReportModel()
            If savedModel IsNot Nothing Then
                UpdateTreeviewsWithReportModelData(savedModel)
                savedModel = Nothing
            End If
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwZones.Invalidate()
            tvwZones.ExpandAll()

        Catch ex As Exception
            MessageBox.Show(ex.Message, reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        Finally
            ' The document is closed and released unless the panel was launched from the Tas3D
            ' client, where the shared document stays open and stays assigned to reportGlobals.
            If reportGlobals.ClientField <> reportEnums.LaunchClient.Tas3D Then
                If doc IsNot Nothing Then
                    doc.Close()
                    ClearCOMObject(doc)
                    reportGlobals.t3dDoc = Nothing
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies saved choices onto the live model and then rebuilds both trees from scratch. T3D,
    ''' calculation and group items match by name, and zones match by GUID, taking the first match
    ''' from Find. Saved entries with no live match are ignored.
    ''' </summary>
    Private Sub UpdateTreeviewsWithReportModelData(data As DaylightReportModelData)
        ' Clears every export flag first, so zones absent from the saved file end up in the
        ' available tree.
        For Each t3d In model
            For Each cal In t3d.calculations
                For Each group In cal.groups
                    For Each item In group.zones
                        item.export = False
                    Next
                Next
            Next
        Next
        For Each t3d In data.T3DItems
            Dim t3dmodel = model.Find(Function(t) t.name = t3d.name)
            If t3dmodel IsNot Nothing Then
                For Each cal In t3d.calculations
                    Dim calmodel = t3dmodel.calculations.Find(Function(c) c.name = cal.name)
                    If calmodel IsNot Nothing Then
                        For Each group In cal.groups
                            Dim groupmodel = calmodel.groups.Find(Function(g) g.name = group.name)
                            If groupmodel IsNot Nothing Then
                                For Each equip In group.zones
                                    Dim equipmodel = groupmodel.zones.Find(Function(z) z.guid = equip.guid)
                                    If equipmodel IsNot Nothing Then
                                        equipmodel.export = equip.export
                                        equipmodel.baseDF = equip.baseDF
                                    End If
                                Next
                            End If
                        Next
                    End If
                Next
            End If
        Next
        'refresh
        zonesModel.Nodes.Clear()
        reportModel.Nodes.Clear()
        For Each t3dmodel In model
            Dim t3dLibraryNode As TreeItem = Nothing
            Dim t3dProjectNode As TreeItem = Nothing
            For Each cal In t3dmodel.calculations
                Dim calLibraryNode As TreeItem = Nothing
                Dim calProjectNode As TreeItem = Nothing
                For Each group In cal.groups
                    Dim groupLibraryNode As TreeItem = Nothing
                    Dim groupProjectNode As TreeItem = Nothing
                    For Each equip In group.zones
                        Dim equipNode = New TreeItem(equip.name, imgs.Images("zone"), equip)
                        If equip.export Then
                            'if selected, add to project
                            If t3dProjectNode Is Nothing Then
                                t3dProjectNode = New TreeItem(t3dmodel.name, imgs.Images("t3dIcon"), t3dmodel)
                                reportModel.Nodes.Add(t3dProjectNode)
                            End If
                            If calProjectNode Is Nothing Then
                                calProjectNode = New TreeItem(cal.name, imgs.Images("calculation"), cal)
                                t3dProjectNode.Nodes.Add(calProjectNode)
                            End If
                            If groupProjectNode Is Nothing Then
                                groupProjectNode = New TreeItem(group.name, imgs.Images("zonegroup"), group)
                                calProjectNode.Nodes.Add(groupProjectNode)
                            End If
                            groupProjectNode.Nodes.Add(equipNode)
                        Else
                            'if unselected add to library
                            If t3dLibraryNode Is Nothing Then
                                t3dLibraryNode = New TreeItem(t3dmodel.name, imgs.Images("t3dIcon"), t3dmodel)
                                zonesModel.Nodes.Add(t3dLibraryNode)
                            End If
                            If calLibraryNode Is Nothing Then
                                calLibraryNode = New TreeItem(cal.name, imgs.Images("calculation"), cal)
                                t3dLibraryNode.Nodes.Add(calLibraryNode)
                            End If
                            If groupLibraryNode Is Nothing Then
                                groupLibraryNode = New TreeItem(group.name, imgs.Images("zonegroup"), group)
                                calLibraryNode.Nodes.Add(groupLibraryNode)
                            End If
                            groupLibraryNode.Nodes.Add(equipNode)
                        End If
                    Next
                Next
            Next
        Next
        'restore display option
        radLux.Checked = IIf(data.DisplayOption = DaylightDisplayOption.Lux, True, False)
        radDF.Checked = IIf(data.DisplayOption = DaylightDisplayOption.DaylightFactor, True, False)
        tvwZones.Model = zonesModel
        tvwReportZones.Model = reportModel
        tvwZones.Refresh()
        tvwReportZones.Refresh()
        tvwReportZones.ExpandAll()

    End Sub


    ''' <summary>
    ''' An empty report tree, which means no zone has been chosen because removal prunes empty
    ''' parents, shows a message and fails validation. Otherwise a fresh snapshot of the model
    ''' becomes the report arguments and the inputs are saved. A save error is only written to the
    ''' console, and the result is still True.
    ''' </summary>
    Public Function IsValid() As Boolean

        If reportModel.Nodes.Count = 0 Then
            MsgBox(reportGlobals.RM.GetString("STR_NoZones"))
            Return False
        Else
            reportGlobals.args = New pnlDaylightReportArgsClass(GenearteDataModel)
            Try
                SaveDaylightReportInputs()
            Catch ex As Exception
                Console.WriteLine($"Error saving report inputs: {ex.Message}")
            End Try
            Return True
        End If
    End Function

    ''' <summary>
    ''' Tree that started the current drag. The ItemDrag handlers set it, and the DragOver handlers
    ''' read it to allow a move only from the other tree.
    ''' </summary>
    Private dragSource As TreeViewAdv
    ''' <summary>
    ''' Dropping onto the available tree takes the current selection in the report tree rather than
    ''' reading the dragged data.
    ''' </summary>
    Private Sub tvwZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwZones.DragDrop
        ' Get the list of selected zone items from tvwReportZones
        Dim selectedZoneItems As New List(Of ZoneItem)()

        For Each currentNode As TreeNodeAdv In tvwReportZones.SelectedNodes
            ' Selecting a group and also one of its zones adds that zone twice. The export check
            ' in MoveZoneItemsToAvailable skips the second copy.
            selectedZoneItems.AddRange(GetVisibleZoneItems(currentNode))
        Next

        ' Move selected zone items back to the available zones
        MoveZoneItemsToAvailable(selectedZoneItems)

        ' Reapply the filter to tvwZones if filter text exists
        If txtFilter.Text <> "" Then
            filterTreeView(txtFilter.Text)
        Else
            ' Refresh the treeviews to show all items
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwZones.ExpandAll()
            tvwReportZones.ExpandAll()
        End If

        ' Refresh the treeviews
        tvwZones.Refresh()
        tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' Only zones still marked for export are moved. The path T3D, calculation, group is found or
    ''' created in the available tree, the zone node is added there, and its old node is then
    ''' removed from the report tree with empty parents pruned.
    ''' </summary>
    Private Sub MoveZoneItemsToAvailable(zoneItems As List(Of ZoneItem))
        For Each item In zoneItems
            If item.export Then
                ' Update UI
                Dim t3dItemNode As TreeItem = FindOrCreateT3DNode(item.t3d, zonesModel)
                Dim calcItemNode As TreeItem = FindOrCreateCalculationNode(item.group.calculation, t3dItemNode)
                Dim groupItemNode As TreeItem = FindOrCreateGroupNode(item.group, calcItemNode)
                Dim zoneNode As New TreeItem(item.name, imgs.Images("zone"), item)
                groupItemNode.Nodes.Add(zoneNode)
                item.export = False
                'remove from project
                RemoveZoneNodeFromTree(item, reportModel)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Looks only among the direct children of the given calculation node, matching by reference.
    ''' </summary>
    Private Function FindOrCreateGroupNode(groupEntry As GroupItem, parentCalcNode As TreeItem) As TreeItem
        Dim groupItemNode As TreeItem = FindChildNode(parentCalcNode, groupEntry)
        If groupItemNode Is Nothing Then
            groupItemNode = New TreeItem(groupEntry.name, imgs.Images("zonegroup"), groupEntry)
            parentCalcNode.Nodes.Add(groupItemNode)
        End If
        Return groupItemNode
    End Function

    ''' <summary>
    ''' Walks T3D, calculation, group and zone nodes by reference, returning quietly if any level is
    ''' missing. It then removes empty ancestors bottom-up, so moving the only zone of a
    ''' calculation's only group also removes the group and calculation nodes, and the T3D node when
    ''' nothing else remains under it.
    ''' </summary>
    Private Sub RemoveZoneNodeFromTree(zoneEntry As ZoneItem, model As TreeModel)
        Dim t3dNode As TreeItem = FindNodeInModel(model, zoneEntry.t3d)
        If t3dNode Is Nothing Then Return

        Dim calcNode As TreeItem = FindChildNode(t3dNode, zoneEntry.group.calculation)
        If calcNode Is Nothing Then Return

        Dim groupNode As TreeItem = FindChildNode(calcNode, zoneEntry.group)
        If groupNode Is Nothing Then Return

        Dim zoneNode As TreeItem = FindChildNode(groupNode, zoneEntry)
        If zoneNode IsNot Nothing Then
            groupNode.Nodes.Remove(zoneNode)
        End If

        ' Clean up empty parent nodes
        If groupNode.Nodes.Count = 0 Then
            calcNode.Nodes.Remove(groupNode)
        End If

        If calcNode.Nodes.Count = 0 Then
            t3dNode.Nodes.Remove(calcNode)
        End If

        If t3dNode.Nodes.Count = 0 Then
            model.Nodes.Remove(t3dNode)
        End If
    End Sub

    ''' <summary>
    ''' Recurses through the view's nodes, whose Tag is the backing TreeItem. Under a filter the
    ''' view shows clones holding only the matching descendants, so dragging a group then collects
    ''' only its matching zones.
    ''' </summary>
    Private Function GetVisibleZoneItems(currentNode As TreeNodeAdv) As List(Of ZoneItem)
        Dim zoneItems As New List(Of ZoneItem)()

        Dim item = CType(currentNode.Tag, TreeItem)
        If item.ModelItem.Type = ModelItemType.Zone Then
            zoneItems.Add(CType(item.ModelItem, ZoneItem))
        End If

        For Each child As TreeNodeAdv In currentNode.Children
            zoneItems.AddRange(GetVisibleZoneItems(child))
        Next

        Return zoneItems
    End Function

    ''' <summary>
    ''' Moves every calculation of the T3D back to the available tree, then drops the T3D's whole
    ''' node from the report tree, including anything still under it.
    ''' </summary>
    Private Sub MoveT3DToAvailable(t3dEntry As T3DItem)
        If t3dEntry IsNot Nothing Then
            Dim newParentNode As TreeItem = FindNodeInModel(zonesModel, t3dEntry)
            If newParentNode Is Nothing Then
                newParentNode = New TreeItem(t3dEntry.name, imgs.Images("t3dIcon"), t3dEntry)
                zonesModel.Nodes.Add(newParentNode)
            End If

            For Each calcItem In t3dEntry.calculations
                MoveCalculationToAvailable(calcItem, newParentNode)
            Next

            Dim oldParentNode As TreeItem = FindNodeInModel(reportModel, t3dEntry)
            If oldParentNode IsNot Nothing Then
                reportModel.Nodes.Remove(oldParentNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without a parent node it finds or creates the T3D node in the available tree. Groups are
    ''' moved one by one, and then the calculation's report node is removed, along with its T3D node
    ''' if that node is left empty.
    ''' </summary>
    Private Sub MoveCalculationToAvailable(calcItem As CalculationItem, Optional parentNode As TreeItem = Nothing)
        If calcItem IsNot Nothing Then
            If parentNode Is Nothing Then
                parentNode = FindOrCreateT3DNode(calcItem.t3d, zonesModel)
            End If

            Dim newParentNode As TreeItem = FindChildNode(parentNode, calcItem)
            If newParentNode Is Nothing Then
                newParentNode = New TreeItem(calcItem.name, imgs.Images("calculation"), calcItem)
                parentNode.Nodes.Add(newParentNode)
            End If

            For Each groupEntry In calcItem.groups
                MoveGroupToAvailable(groupEntry, newParentNode)
            Next

            Dim oldParentNode As TreeItem = FindNodeInModel(reportModel, calcItem.t3d)
            If oldParentNode IsNot Nothing Then
                Dim oldNode As TreeItem = FindChildNode(oldParentNode, calcItem)
                If oldNode IsNot Nothing Then
                    oldParentNode.Nodes.Remove(oldNode)
                    If oldParentNode.Nodes.Count = 0 Then
                        reportModel.Nodes.Remove(oldParentNode)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches only the top level of the model, comparing ModelItem by reference.
    ''' </summary>
    Private Function FindNodeInModel(model As TreeModel, target As ModelItem) As TreeItem
        For Each currentNode In model.Nodes
            Dim item = CType(currentNode, TreeItem)
            If item.ModelItem Is target Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Searches only direct children, comparing by reference.
    ''' </summary>
    Private Function FindChildNode(parentNode As TreeItem, target As ModelItem) As TreeItem
        For Each childNode In parentNode.Nodes
            Dim item = CType(childNode, TreeItem)
            If item.ModelItem Is target Then
                Return item
            End If
        Next
        Return Nothing
    End Function

    Private Function FindOrCreateT3DNode(t3dEntry As T3DItem, model As TreeModel) As TreeItem
        Dim t3dItemNode As TreeItem = FindNodeInModel(model, t3dEntry)
        If t3dItemNode Is Nothing Then
            t3dItemNode = New TreeItem(t3dEntry.name, imgs.Images("t3dIcon"), t3dEntry)
            model.Nodes.Add(t3dItemNode)
        End If
        Return t3dItemNode
    End Function

    ''' <summary>
    ''' Depth-first search returning the node whose child is the target. A top-level node that is
    ''' itself the target has no parent here, so the result is Nothing.
    ''' </summary>
    Private Function FindParentNodeInModel(model As TreeModel, target As ModelItem) As TreeItem
        For Each currentNode In model.Nodes
            Dim item = CType(currentNode, TreeItem)
            Dim parentNode = FindParentNode(item, target)
            If parentNode IsNot Nothing Then
                Return parentNode
            End If
        Next
        Return Nothing
    End Function

    Private Function FindParentNode(currentNode As TreeItem, target As ModelItem) As TreeItem
        For Each childNode In currentNode.Nodes
            Dim item = CType(childNode, TreeItem)
            If item.ModelItem Is target Then
                Return currentNode
            Else
                Dim parentNode = FindParentNode(item, target)
                If parentNode IsNot Nothing Then
                    Return parentNode
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload takes a TreeModel and also finds or creates the T3D node; the overload below
    ''' starts from a T3D node that is already known.
    ''' </summary>
    Private Function FindOrCreateCalculationNode(calcItem As CalculationItem, model As TreeModel) As TreeItem
        Dim t3dItemNode As TreeItem = FindOrCreateT3DNode(calcItem.t3d, model)
        Dim calcItemNode As TreeItem = FindChildNode(t3dItemNode, calcItem)
        If calcItemNode Is Nothing Then
            calcItemNode = New TreeItem(calcItem.name, imgs.Images("calculation"), calcItem)
            t3dItemNode.Nodes.Add(calcItemNode)
        End If
        Return calcItemNode
    End Function

    Private Function FindOrCreateCalculationNode(calcItem As CalculationItem, parentT3DNode As TreeItem) As TreeItem
        Dim calcItemNode As TreeItem = FindChildNode(parentT3DNode, calcItem)
        If calcItemNode Is Nothing Then
            calcItemNode = New TreeItem(calcItem.name, imgs.Images("calculation"), calcItem)
            parentT3DNode.Nodes.Add(calcItemNode)
        End If
        Return calcItemNode
    End Function

    ''' <summary>
    ''' Finds the first calculation whose groups hold this exact ZoneItem object; ZoneItem does not
    ''' override Equals, so Contains compares references.
    ''' </summary>
    Private Function FindCalculationForZone(zoneEntry As ZoneItem) As CalculationItem
        For Each calcItem In zoneEntry.t3d.calculations
            If calcItem.groups.Any(Function(g) g.zones.Contains(zoneEntry)) Then
                Return calcItem
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Moves a group's exported zones to the available tree, creating the calculation and group
    ''' nodes if needed, then removes the group's first report node found by the depth-first parent
    ''' search.
    ''' </summary>
    Private Sub MoveGroupToAvailable(groupEntry As GroupItem, Optional parentCalcNode As TreeItem = Nothing)
        Dim groupItemNode As TreeItem
        If groupEntry IsNot Nothing Then
            If parentCalcNode Is Nothing Then
                parentCalcNode = FindOrCreateCalculationNode(groupEntry.calculation, zonesModel)
            End If


            groupItemNode = FindChildNode(parentCalcNode, groupEntry)
            If groupItemNode Is Nothing Then
                groupItemNode = New TreeItem(groupEntry.name, imgs.Images("zonegroup"), groupEntry)
                parentCalcNode.Nodes.Add(groupItemNode)
            End If

            For Each zoneEntry In groupEntry.zones
                MoveZoneToAvailable(zoneEntry, groupItemNode)
            Next

            Dim oldParentNode As TreeItem = FindParentNodeInModel(reportModel, groupEntry)
            If oldParentNode IsNot Nothing Then
                Dim oldNode As TreeItem = FindChildNode(oldParentNode, groupEntry)
                If oldNode IsNot Nothing Then
                    oldParentNode.Nodes.Remove(oldNode)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only zones still marked for export move. Without a group node it rebuilds the path from the
    ''' zone's group and calculation; here equipNode holds the calculation node, not a zone.
    ''' </summary>
    Private Sub MoveZoneToAvailable(zoneEntry As ZoneItem, Optional parentGroupNode As TreeItem = Nothing)
        Dim zoneItemNode As TreeItem
        Dim equipNode As TreeItem
        If zoneEntry IsNot Nothing AndAlso zoneEntry.export Then

            If parentGroupNode Is Nothing Then
                equipNode = FindOrCreateCalculationNode(zoneEntry.group.calculation, zonesModel)
                parentGroupNode = FindChildNode(equipNode, zoneEntry.group)
                If parentGroupNode Is Nothing Then
                    parentGroupNode = New TreeItem(zoneEntry.group.name, imgs.Images("zonegroup"), zoneEntry.group)
                    equipNode.Nodes.Add(parentGroupNode)
                End If
            End If

            zoneItemNode = New TreeItem(zoneEntry.name, imgs.Images("zone"), zoneEntry)
            parentGroupNode.Nodes.Add(zoneItemNode)
            ' Remove the zone from its current parent node in the report model
            Dim oldParentNode As TreeItem = FindParentNodeInModel(reportModel, zoneEntry)
            If oldParentNode IsNot Nothing Then
                Dim oldNode As TreeItem = FindChildNode(oldParentNode, zoneEntry)
                If oldNode IsNot Nothing Then
                    oldParentNode.Nodes.Remove(oldNode)
                End If
            End If
            ' Cleared last so the same zone is not moved a second time by a later call.
            zoneEntry.export = False

        End If
    End Sub

    Private Sub tvwZones_DragOver(sender As Object, e As DragEventArgs) Handles tvwZones.DragOver
        ' Ensures the source of the drag event is tvwReportZones
        If dragSource Is tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwZones_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwZones.ItemDrag
        ' Set the source of the drag event to tvwZones
        dragSource = tvwZones
        ' Drags the whole current selection; the drop handler reads it back from SelectedNodes.
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
    End Sub

    ' Add a drag-and-drop handler for tvwReportZones to move zone items into reportModel
    Private Sub tvwReportZones_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportZones.DragDrop
        ' Get the list of selected zone items from tvwZones
        Dim selectedZoneItems As New List(Of ZoneItem)()

        For Each currentNode As TreeNodeAdv In tvwZones.SelectedNodes
            selectedZoneItems.AddRange(GetVisibleZoneItems(currentNode))
        Next

        ' Move selected zone items to the report zones tree
        MoveZoneItemsToReport(selectedZoneItems)

        ' Reapply the filter to tvwReportZones if filter text exists
        If txtFilter.Text <> "" Then
            filterTreeView(txtFilter.Text)
        Else
            ' Refresh the treeviews to show all items
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwZones.ExpandAll()
            tvwReportZones.ExpandAll()
        End If

        ' Refresh the treeviews
        tvwZones.Refresh()
        tvwReportZones.Refresh()

    End Sub


    ''' <summary>
    ''' Mirror of MoveZoneItemsToAvailable: each unexported zone gets a node on the report side and
    ''' export True, and its available node is removed with empty parents pruned.
    ''' </summary>
    Private Sub MoveZoneItemsToReport(zoneItems As List(Of ZoneItem))
        For Each item In zoneItems
            'move under T3d
            If Not item.export Then
                ' Update UI
                Dim t3dItemNode As TreeItem = FindOrCreateT3DNode(item.t3d, reportModel)
                Dim calcItemNode As TreeItem = FindOrCreateCalculationNode(item.group.calculation, t3dItemNode)
                Dim groupItemNode As TreeItem = FindOrCreateGroupNode(item.group, calcItemNode)
                Dim zoneNode As New TreeItem(item.name, imgs.Images("zone"), item)
                groupItemNode.Nodes.Add(zoneNode)
                item.export = True
                'remove from library
                RemoveZoneNodeFromTree(item, zonesModel)
            End If
        Next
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
    ''' Saved in the XML as DFDisplayOption; the first value, DaylightFactor, is the default in
    ''' DaylightReportModelData.
    ''' </summary>
    Public Enum DaylightDisplayOption
        DaylightFactor
        Lux
    End Enum

    Public Enum ModelItemType
        T3D
        Calculation
        Group
        Zone
    End Enum

    ''' <summary>
    ''' Returns Nothing when there is no saved file, or when it could not be read, since LoadXML
    ''' returns Nothing on failure.
    ''' </summary>
    Public Function ReadSavedReportModel() As DaylightReportModelData

        Dim dataPath As String = GetSavedReportModelPath(LastT3DPath)

        If File.Exists(dataPath) Then
            Return CType(LoadXML(dataPath, GetType(DaylightReportModelData), "DaylightReportModelData"), DaylightReportModelData)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' The explicit root name must match the XmlRoot on DaylightReportModelData for the file to
    ''' read. A file that fails to deserialize is renamed with a .bak suffix so that the next run
    ''' starts clean. If that rename also fails, for example because a .bak file already exists, the
    ''' error is only logged.
    ''' </summary>
    Private Function LoadXML(filePath As String, objectType As Type, rootElementName As String) As Object
        Try
            If File.Exists(filePath) Then
                Dim serializer As New Xml.Serialization.XmlSerializer(objectType, New Xml.Serialization.XmlRootAttribute(rootElementName))
                Using reader As New StreamReader(filePath)
                    Return serializer.Deserialize(reader)
                End Using
            End If
        Catch ex As Exception
            ' If deserialization fails, move the file aside
            Try
                IO.File.Move(filePath, filePath & ".bak")
            Catch ex2 As Exception
                Console.WriteLine("error moving xml: " & ex2.Message)
            End Try

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Puts the file in a "Report XMLs" folder beside the T3D, named after it with "DF.xml"
    ''' appended: C:\proj\house.t3d gives C:\proj\Report XMLs\houseDF.xml.
    ''' </summary>
    Public Function GetSavedReportModelPath(t3dPath As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetDirectoryName(t3dPath), "Report XMLs")
        Dim fn = IO.Path.GetFileNameWithoutExtension(t3dPath) & "DF.xml"
        Return Path.Combine(dir, fn)
    End Function
    ''' <summary>
    ''' Builds new objects holding only the serialized fields, so the snapshot carries no tree nodes
    ''' or back-references, and later edits to the live model do not change it.
    ''' </summary>
    Private Function GenearteDataModel() As DaylightReportModelData
        Dim data As New DaylightReportModelData

        ' Populate the data model from the current model items
        For Each t3dmodel In model
            Dim modelT3DItem As New T3DItem With {
                        .name = t3dmodel.name
                    }

            For Each cal In t3dmodel.calculations
                Dim calibItem As New CalculationItem With {
                            .name = cal.name
                        }
                For Each group In cal.groups
                    Dim modelGroupItem As New GroupItem With {
                                .name = group.name
                            }
                    For Each equip In group.zones
                        Dim modelEquipItem As New ZoneItem With {
                                    .name = equip.name,
                                    .guid = equip.guid,
                                    .baseDF = equip.baseDF,
                                    .export = equip.export
                                }

                        modelGroupItem.zones.Add(modelEquipItem)
                    Next

                    calibItem.groups.Add(modelGroupItem)
                Next
                modelT3DItem.calculations.Add(calibItem)
            Next

            data.T3DItems.Add(modelT3DItem)
        Next

        'save display option 
        data.DisplayOption = IIf(radLux.Checked = True, DaylightDisplayOption.Lux, DaylightDisplayOption.DaylightFactor)

        Return data
    End Function

    ''' <summary>
    ''' Writes the snapshot through reportGlobals.CreateXML with the same root element name and
    ''' "DF.xml" suffix that the reading side uses.
    ''' </summary>
    Public Sub SaveDaylightReportInputs()
        Dim data = GenearteDataModel()
        Dim dataPath As String = GetSavedDaylightReportPath(LastT3DPath)
        reportGlobals.CreateXML(data, GetType(DaylightReportModelData), "DaylightReportModelData", LastT3DPath, "DF.xml", ".t3d")
    End Sub
    Private Function GetSavedDaylightReportPath(t3dPath As String) As String
        Dim dir = IO.Path.Combine(IO.Path.GetDirectoryName(t3dPath), "Report XMLs")
        Dim fn = IO.Path.GetFileNameWithoutExtension(t3dPath) & "DF.xml"
        Return Path.Combine(dir, fn)
    End Function

    ''' <summary>
    ''' An unparsable or negative entry shows a message and returns focus to the box, leaving
    ''' currentBaseDF unchanged. A valid entry is stored and written back in normal form, so "02"
    ''' shows as "2". Parsing follows the current culture.
    ''' </summary>
    Private Sub txtBaseDF_Leave(sender As Object, e As EventArgs) Handles txtBaseDF.Leave
        Dim baseDFValue As Single
        ' Validate input
        If Single.TryParse(txtBaseDF.Text, baseDFValue) = False Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDAnnualLoads_InvalidInput"))
            txtBaseDF.Focus()
            Exit Sub
        ElseIf baseDFValue < 0 Then
            MsgBox("Base Daylight Factor must not be less than 0")
            txtBaseDF.Focus()
            Exit Sub
        End If
        ' Save the current value for later use
        currentBaseDF = baseDFValue
        txtBaseDF.Text = currentBaseDF.ToString
    End Sub

    ''' <summary>
    ''' Each selected report node is applied on its own. A zone gets currentBaseDF directly, and any
    ''' other node passes it on to every zone beneath it. Nodes without an item are skipped.
    ''' </summary>
    Private Sub btnMulti_Click(sender As Object, e As EventArgs) Handles btnMulti.Click
        ' Apply the base DF to selected nodes in tvwReportZones
        For Each Node As TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim item As TreeItem = CType(Node.Tag, TreeItem)

            If item Is Nothing OrElse item.ModelItem Is Nothing Then
                Continue For ' Skip if there's no associated ModelItem
            End If

            Select Case item.ModelItem.Type
                Case ModelItemType.T3D, ModelItemType.Calculation, ModelItemType.Group
                    UpdateBaseDFForChildren(item, currentBaseDF)
                Case ModelItemType.Zone
                    ' Update the baseDF for the zone
                    Dim zoneEntry As ZoneItem = CType(item.ModelItem, ZoneItem)
                    zoneEntry.baseDF = currentBaseDF
            End Select
        Next

        tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' Recurses through the TreeItem children of the node shown. Under a filter those are clones
    ''' holding only matching children, so only the visible zones change, but the change lands on
    ''' the shared ZoneItems.
    ''' </summary>
    Private Sub UpdateBaseDFForChildren(parentNode As TreeItem, baseDF As Double)
        For Each Node As TreeItem In parentNode.Nodes
            If Node.ModelItem Is Nothing Then
                Continue For
            End If
            Select Case Node.ModelItem.Type

                Case ModelItemType.T3D, ModelItemType.Calculation, ModelItemType.Group
                    ' Recursively update children
                    UpdateBaseDFForChildren(Node, baseDF)
                Case ModelItemType.Zone
                    ' Update the baseDF for the zone
                    Dim zoneEntry As ZoneItem = CType(Node.ModelItem, ZoneItem)
                    zoneEntry.baseDF = baseDF
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Empty text restores the full models; any other text rebuilds the filtered copies.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        ' Call the filter function with the filter text
        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwZones.ExpandAll()
            tvwReportZones.ExpandAll()
        Else
            filterTreeView(txtFilter.Text)
        End If
    End Sub

    ''' <summary>
    ''' The main models are never changed here; each tree is given fresh clones of its matching
    ''' branches, or an empty model when nothing matches. The clones share ModelItems, so drags and
    ''' base DF changes made while filtered reach the real items.
    ''' </summary>
    Private Sub filterTreeView(filterString As String)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        ' Filter tvwZones based on filterString
        For Each currentNode As TreeItem In zonesModel.Nodes
            Dim filteredNode As TreeItem = FilterNodeRecursive(currentNode, filterString)
            If filteredNode IsNot Nothing Then
                filteredZonesModel.Nodes.Add(filteredNode)
            End If
        Next

        ' Filter tvwReportZones based on filterString
        For Each currentNode As TreeItem In reportModel.Nodes
            Dim filteredNode As TreeItem = FilterNodeRecursive(currentNode, filterString)
            If filteredNode IsNot Nothing Then
                filteredReportModel.Nodes.Add(filteredNode)
            End If
        Next

        ' Set the models to the filtered models
        If filteredZonesModel.Nodes.Count > 0 Then
            tvwZones.Model = filteredZonesModel
        Else
            tvwZones.Model = New TreeModel() ' Reset to an empty model if no matching nodes
        End If

        If filteredReportModel.Nodes.Count > 0 Then
            tvwReportZones.Model = filteredReportModel
        Else
            tvwReportZones.Model = New TreeModel() ' Reset to an empty model if no matching nodes
        End If

        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub
    ''' <summary>
    ''' Case-insensitive substring match. A node that matches is cloned without its children, and a
    ''' node that does not match is cloned only when a descendant matches. With filter "kit", Calc1
    ''' &gt; Ground &gt; (Kitchen, Hall) gives Calc1 &gt; Ground &gt; Kitchen.
    ''' </summary>
    Private Function FilterNodeRecursive(currentNode As TreeItem, filterString As String) As TreeItem
        Dim filteredNode As TreeItem = Nothing

        If currentNode.Text.IndexOf(filterString, StringComparison.OrdinalIgnoreCase) >= 0 Then
            filteredNode = CloneNode(currentNode)
        End If

        For Each childNode As TreeItem In currentNode.Nodes
            Dim filteredChildNode As TreeItem = FilterNodeRecursive(childNode, filterString)
            If filteredChildNode IsNot Nothing Then
                If filteredNode Is Nothing Then
                    filteredNode = CloneNode(currentNode)
                End If
                filteredNode.Nodes.Add(filteredChildNode)
            End If
        Next

        Return filteredNode
    End Function

    ''' <summary>
    ''' Shallow copy: text, image and the same ModelItem, with no children.
    ''' </summary>
    Private Function CloneNode(currentNode As TreeItem) As TreeItem
        Return New TreeItem(currentNode.Text, currentNode.Image, currentNode.ModelItem)
    End Function

    ''' <summary>
    ''' Has no declared return type, so the Boolean comes back as Object. A result that is not an
    ''' array, or an empty one, counts as having no lux data.
    ''' </summary>
    Public Function checkZoneHasDaylightSettings(curT3D As TAS3D.T3DDocument, zd As TAS3D.Zone)
        Dim FoundLuxInfo = TryCast(curT3D.GetLuxResults(zd), Array)
        If FoundLuxInfo Is Nothing OrElse FoundLuxInfo.Length = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Colours each zone node red when its hasDaylightCalculation flag is False, and black
    ''' otherwise. Despite its name, noDaylight ends False as soon as any zone lacks the flag.
    ''' Non-zone nodes keep their colour.
    ''' </summary>
    Private Function tvw_DaylightCalcWarning(treeView As TreeViewAdv) As Boolean
        Dim noDaylight As Boolean = True
        Dim item As ModelItem
        For Each currentNode As TreeNodeAdv In treeView.AllNodes
            Dim nodeItem As TreeItem = TryCast(currentNode.Tag, TreeItem)
            item = nodeItem.ModelItem
            Select Case item.Type
                Case ModelItemType.Zone
                    Dim zoneEntry As ZoneItem = TryCast(item, ZoneItem)
                    If Not zoneEntry.hasDaylightCalculation Then
                        currentNode.TextColor = Color.Red
                        noDaylight = False
                    Else
                        currentNode.TextColor = Color.Black
                    End If

                Case ModelItemType.T3D
                Case ModelItemType.Calculation
                Case ModelItemType.Group
            End Select
        Next
        Return noDaylight
    End Function

End Class
