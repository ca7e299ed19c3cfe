' Lets the user choose which zones of one or more TSD simulation files go into an annual loads
' report, with a repeat factor per zone and monthly, weekly and daily output choices. Populate
' reads each file's zone groups and building zones into a model of TSDItem, GroupItem and ZoneItem
' objects. It builds a source tree (file, group, zone) and a report tree (file, zone), then
' preloads earlier selections from a saved XML file beside each TSD file. The drag handlers move
' zones between the two trees by toggling ZoneItem.export and rebuilding nodes, while the text
' filter swaps both views to flat copies that point at the same model objects. IsValid copies the
' combo choices into the public fields.
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree
Imports CYDAFEN.ReportGenerator.reportEnums
Imports CYDAFEN.ReportGenerator.reportGlobals
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports TSD


Public Class pnlTSDAnnualLoads

    ''' <summary>
    ''' One TSDItem per file read by Populate, in file order; it is cleared at the start of each
    ''' Populate and walked by the filter methods.
    ''' </summary>
    Public model As New List(Of TSDItem)
    ''' <summary>
    ''' Set only by the typed constructor; it chooses between the AL and ALC XML file names and
    ''' hides GroupBox1 for the comparison report.
    ''' </summary>
    Private TypeField As ReportType
    ''' <summary>
    ''' Repeat factor given to zones when they are dropped into the report tree or when btnMulti is
    ''' pressed; only txtMulti_Leave changes it, and only to a whole number of 1 or more.
    ''' </summary>
    Private currentMulti As Integer = 1
    ''' <summary>
    ''' Output choices held as combo indices 0 to 3, in the order the constructors add the items;
    ''' IsValid fills all three, and chkAnnual_CheckedChanged also fills monthly.
    ''' </summary>
    Public monthly As Integer = 0, weekly As Integer = 0, daily As Integer = 0
    Public chart As Boolean = True, table As Boolean = True
    ''' <summary>
    ''' True only while Populate adjusts GroupBox1, so that chkAnnual_CheckedChanged ignores changes
    ''' made during that step.
    ''' </summary>
    Private init As Boolean

    ''' <summary>
    ''' Translates captions and fills the combos, but leaves TypeField at its default value, so the
    ''' XML file name and GroupBox1 visibility follow that default.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        lblTSDZones.Text = RM.GetString("pnlTSDAnnualLoads_lblTSDZones")
        GroupBox1.Text = RM.GetString("pnlTSDAnnualLoads_GroupBox1")
        lblMonthly.Text = RM.GetString("pnlTSDAnnualLoads_lblMonthly")
        lblWeekly.Text = RM.GetString("pnlTSDAnnualLoads_lblWeekly")
        lblDaily.Text = RM.GetString("pnlTSDAnnualLoads_lblDaily")
        grpZones.Text = RM.GetString("pnlTSDAnnualLoads_grpZones")
        grpReportZones.Text = RM.GetString("pnlTSDAnnualLoads_grpReportZones")
        tvwZones.Columns.Item(0).Header = RM.GetString("pnlTSDAnnualLoads_tvwZones_Col1")
        tvwReportZones.Columns.Item(0).Header = RM.GetString("pnlTSDAnnualLoads_tvwReportZones_Col1")
        tvwReportZones.Columns.Item(1).Header = RM.GetString("pnlTSDAnnualLoads_tvwReportZones_Col2")
        lblMulti.Text = RM.GetString("pnlTSDAnnualLoads_lblMulti")
        btnMulti.Text = RM.GetString("pnlTSDAnnualLoads_btnMulti")
        chkFloorArea.Text = RM.GetString("pnlTSDAnnualLoads_chkFloorArea")
        lblFilter.Text = RM.GetString("AL_gbxFilterZones")
        ' The order of these items fixes the index meanings: 0 is no output, 1 zone by zone, 2
        ' building, and 3 both. IsValid and the saved XML settings rely on these indices.
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        ' Monthly and weekly default to the building breakdown (index 2), while daily defaults to
        ' no output (index 0).
        cbxMonthly.SelectedIndex = 2
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        cbxWeekly.SelectedIndex = 2
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        cbxDaily.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Does the same setup as the parameterless constructor and also stores the report type;
    ''' captions and combo lists must be kept the same in both constructors.
    ''' </summary>
    Public Sub New(type As ReportType)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        lblTSDZones.Text = RM.GetString("pnlTSDAnnualLoads_lblTSDZones")
        GroupBox1.Text = RM.GetString("pnlTSDAnnualLoads_GroupBox1")
        lblMonthly.Text = RM.GetString("pnlTSDAnnualLoads_lblMonthly")
        lblWeekly.Text = RM.GetString("pnlTSDAnnualLoads_lblWeekly")
        lblDaily.Text = RM.GetString("pnlTSDAnnualLoads_lblDaily")
        grpZones.Text = RM.GetString("pnlTSDAnnualLoads_grpZones")
        grpReportZones.Text = RM.GetString("pnlTSDAnnualLoads_grpReportZones")
        tvwZones.Columns.Item(0).Header = RM.GetString("pnlTSDAnnualLoads_tvwZones_Col1")
        tvwReportZones.Columns.Item(0).Header = RM.GetString("pnlTSDAnnualLoads_tvwReportZones_Col1")
        tvwReportZones.Columns.Item(1).Header = RM.GetString("pnlTSDAnnualLoads_tvwReportZones_Col2")
        lblMulti.Text = RM.GetString("pnlTSDAnnualLoads_lblMulti")
        btnMulti.Text = RM.GetString("pnlTSDAnnualLoads_btnMulti")
        chkFloorArea.Text = RM.GetString("pnlTSDAnnualLoads_chkFloorArea")
        lblFilter.Text = RM.GetString("AL_gbxFilterZones")
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxMonthly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        cbxMonthly.SelectedIndex = 2
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxWeekly.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        cbxWeekly.SelectedIndex = 2
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxNoOutput"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZBreakdown"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxBuildingBreakdown"))
        cbxDaily.Items.Add(RM.GetString("pnlTSDAnnualLoads_cbxZbZandBuildingBreakdown"))
        cbxDaily.SelectedIndex = 0
        TypeField = type
    End Sub

    ''' <summary>
    ''' Rebuilds the model and both trees from scratch on each call. It returns False after showing
    ''' a message if any step fails. An empty list passed in is changed by adding FilePath to it.
    ''' </summary>
    Public Function Populate(ByVal tsdfiles As List(Of String)) As Boolean
        Try
            txtMulti.Text = "1"
            ' The init flag is raised while GroupBox1 changes, so chkAnnual_CheckedChanged leaves
            ' monthly alone.
            init = True
            If TypeField = ReportType.AnnualLoadsComparison Then
                GroupBox1.Visible = False
            End If
            init = False
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()
            ' The first file reuses the shared tsdDoc when it is set. Finally sets the local
            ' variable to Nothing after each file, so every later file opens its own read-only
            ' document.
            Dim _tsdDoc As TSD.TSDDocument = tsdDoc
            ' This adds to the caller's own list, so the caller sees FilePath in it afterwards.
            If tsdfiles.Count = 0 Then
                tsdfiles.Add(FilePath)
            End If
            For Each tsdfile As String In tsdfiles
                Try
                If _tsdDoc Is Nothing Then
                    _tsdDoc = Nothing
                    ' The document object is created through Retry.RetryAction. If the open fails,
                    ' an exception naming the file is thrown; the outer Catch shows it and returns
                    ' False.
                    Retry.RetryAction(Sub() _tsdDoc = New TSDDocumentClass(), 5, 100)
                    If Not _tsdDoc.openReadOnly(tsdfile) Then
                        Throw New System.Exception(FmtStr("TSDOpenError", tsdfile))
                    End If
                End If
                Dim theTsdItem As New TSDItem()
                ' Example: "C:/p/b.tsd" is normalised to "C:\p\b.tsd" and the name becomes
                ' "b.tsd".
                theTsdItem.name = tsdfile.Replace("/", "\").Split("\"c).Last
                'hier muss der Dateiname aus dem Pfad abgetrennt werden
                theTsdItem.filepath = tsdfile
                model.Add(theTsdItem)
                ' Group and zone indices start at 1, and each loop stops at the first index that
                ' returns Nothing.
                Dim grpIndex As Integer = 1
                While _tsdDoc.SimulationData.GetZoneDataGroup(grpIndex) IsNot Nothing
                    Dim simGroup As ZoneDataGroup = _tsdDoc.SimulationData.GetZoneDataGroup(grpIndex)
                    Dim theGroupItem As GroupItem
                    ' Groups are keyed by name within one file, so a repeated group name merges
                    ' into the same GroupItem.
                    If theTsdItem.groups.ContainsKey(simGroup.name) Then
                        theGroupItem = theTsdItem.groups.Item(simGroup.name)
                    Else
                        theGroupItem = New GroupItem()
                        theGroupItem.name = simGroup.name
                        theGroupItem.tsd = theTsdItem
                        theTsdItem.groups.Add(simGroup.name, theGroupItem)
                    End If
                    Dim zoneIndex As Integer = 1
                    While simGroup.GetZoneData(zoneIndex) IsNot Nothing
                        Dim simZone As ZoneData = simGroup.GetZoneData(zoneIndex)
                        ' Any zone whose floorArea is -1 turns hasFloorArea False. Only its
                        ' declaration sets it True, so once False it stays False for later files
                        ' and later Populate calls.
                        If hasFloorArea And simZone.floorArea = -1 Then
                            hasFloorArea = False
                        End If
                        Dim theZoneItem As ZoneItem
                        ' The zone key is the file path followed by the GUID. The same GUID in two
                        ' files therefore gives two ZoneItems, while a zone in several groups of
                        ' one file is a single ZoneItem linked to each group.
                        If theTsdItem.zones.ContainsKey(tsdfile & simZone.zoneGUID) Then
                            theZoneItem = theTsdItem.zones.Item(tsdfile & simZone.zoneGUID)
                        Else
                            theZoneItem = New ZoneItem()
                            theZoneItem.name = simZone.name
                            theZoneItem.guid = simZone.zoneGUID
                            theZoneItem.tsd = theTsdItem
                            theTsdItem.zones.Add(tsdfile & theZoneItem.guid, theZoneItem)
                        End If
                        ' The links run both ways: a zone lists its groups by name, and a group
                        ' lists its zones by key. The drag handlers use zone.groups to find every
                        ' group node that shows the zone.
                        If Not theZoneItem.groups.ContainsKey(theGroupItem.name) Then
                            theZoneItem.groups.Add(theGroupItem.name, theGroupItem)
                        End If
                        If Not theGroupItem.zones.ContainsKey(tsdfile & theZoneItem.guid) Then
                            theGroupItem.zones.Add(tsdfile & theZoneItem.guid, theZoneItem)
                        End If
                        zoneIndex += 1
                    End While
                    grpIndex += 1
                End While

                ' Zones listed at building level but in no group are gathered into a made-up group
                ' named from a resource string. That group is added to the file only when it holds
                ' zones.
                Dim zoneGroupItem As New GroupItem()
                zoneGroupItem.name = RM.GetString("pnlTSDAnnualLoads_NoZoneGroup")
                zoneGroupItem.tsd = theTsdItem
                grpIndex = 1
                ' grpIndex is reused here as the zone index into the building data.
                While _tsdDoc.SimulationData.GetBuildingData.GetZoneData(grpIndex) IsNot Nothing
                    Dim simZone As ZoneData = _tsdDoc.SimulationData.GetBuildingData.GetZoneData(grpIndex)
                    Dim theZoneItem As ZoneItem = Nothing
                    ' Zones already taken in from a group are skipped, so only ungrouped zones
                    ' join the made-up group.
                    If Not theTsdItem.zones.ContainsKey(tsdfile & simZone.zoneGUID) Then
                        theZoneItem = New ZoneItem()
                        theZoneItem.name = simZone.name
                        theZoneItem.guid = simZone.zoneGUID
                        theZoneItem.tsd = theTsdItem
                        theTsdItem.zones.Add(tsdfile & theZoneItem.guid, theZoneItem)
                        theZoneItem.groups.Add(zoneGroupItem.name, zoneGroupItem)
                        zoneGroupItem.zones.Add(tsdfile & theZoneItem.guid, theZoneItem)
                    End If
                    grpIndex += 1
                End While
                If zoneGroupItem.zones.Count > 0 Then
                    theTsdItem.groups.Add(zoneGroupItem.name, zoneGroupItem)
                End If
                Finally
                ' Only documents opened by this loop are released as COM objects; the shared
                ' tsdDoc is left as it is.
                If _tsdDoc IsNot Nothing AndAlso _tsdDoc IsNot tsdDoc Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(_tsdDoc)
                End If
                _tsdDoc = Nothing
                End Try
            Next
            ' Each file gets two root nodes. node goes into the zones tree now, and node2 is for
            ' the report tree, added to reportModel only once it holds a zone. A zone in n groups
            ' gets n zone nodes here.
            For Each theTsdItem In model

                Dim tsdTreeItem As New TreeItem(theTsdItem.name, imgs.Images.Item("tsddoc"), theTsdItem)
                Dim tsdTreeItem2 As New TreeItem(theTsdItem.name, imgs.Images.Item("tsddoc"), theTsdItem)
                theTsdItem.node = tsdTreeItem
                theTsdItem.node2 = tsdTreeItem2
                zonesModel.Nodes.Add(tsdTreeItem)
                For Each zoneGroup As GroupItem In theTsdItem.groups.Values
                    Dim groupTreeItem As TreeItem = New TreeItem(zoneGroup.name, imgs.Images.Item("zonegroup"), zoneGroup)
                    zoneGroup.node = groupTreeItem
                    tsdTreeItem.Nodes.Add(groupTreeItem)
                    For Each zoneEntry As ZoneItem In zoneGroup.zones.Values
                        Dim zoneTreeItem As TreeItem = New TreeItem(zoneEntry.name, imgs.Images.Item("zone"), zoneEntry)
                        groupTreeItem.Nodes.Add(zoneTreeItem)
                    Next
                Next
            Next
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            ' This has its own Try so that XML problems show the XML-specific message instead of
            ' the raw exception text.
            Try
                For Each tsdEntry As TSDItem In model
                    Dim idx As Integer

                    ' idx is the position of the last backslash. For "C:\p\b.tsd" it is 4, so the
                    ' directory "C:\p" becomes "C:\p\Report XMLs". A path without a backslash
                    ' gives -1, Substring throws, and the Catch below handles it.
                    idx = tsdEntry.filepath.Replace("/", "\").LastIndexOf("\")

                    ' Example: "C:\p\b.tsd" is looked up as "C:\p\Report XMLs\bAL.xml", or
                    ' "bALC.xml" for the comparison report.
                    Dim xmlDirectory As String = tsdEntry.filepath.Replace("/", "\").Substring(0, idx).Insert(idx, "\Report XMLs")
                    Dim xmlFile As String
                    If TypeField = ReportType.AnnualLoads Then
                        xmlFile = tsdEntry.filepath.Replace("\", "/").Split("/"c).Last.Replace(".tsd", "AL.xml")
                    Else
                        xmlFile = tsdEntry.filepath.Replace("\", "/").Split("/"c).Last.Replace(".tsd", "ALC.xml")
                    End If
                    ' Inserting at Length is plain appending. With no XML file, that file's zones
                    ' stay in the source tree with factor 1.
                    If File.Exists(xmlDirectory.Insert(xmlDirectory.Length, "\" + xmlFile)) Then
                        'open stream with new streamreader
                        Dim alFileStream As New StreamReader(xmlDirectory.Insert(xmlDirectory.Length, "\" + xmlFile))
                        'intialize item serializer
                        Dim alFileSerializer As New XmlSerializer(GetType(ALXMLItem))
                        'get things from serializer, cast as an item
                        Dim alItem As ALXMLItem
                        Try
                            ' The stream is closed in Finally even when Deserialize throws; the
                            ' exception then reaches the Catch below.
                            alItem = CType(alFileSerializer.Deserialize(alFileStream), ALXMLItem)
                        Finally
                            'close filestream
                            alFileStream.Close()
                        End Try
                        'extract key values
                        Dim GUIDAndFactors As New Dictionary(Of String, ZoneItem)
                        ' Dictionary.Add throws on a repeated GUID in the XML, which ends loading
                        ' through the Catch below.
                        For Each key As ZoneItem In alItem.ALZoneItemList
                            GUIDAndFactors.Add(key.guid, key)
                        Next
                        ' These settings are applied for each file that has an XML file, so with
                        ' several files the last one wins. Setting chkFloorArea can fire its
                        ' handler, which unchecks and disables the box when any zone lacks floor
                        ' area. A stored index outside 0 to 3 throws and is caught.
                        chkFloorArea.Checked = alItem.perUnitArea
                        cbxMonthly.SelectedIndex = alItem.MonthlyOutputInteger
                        cbxWeekly.SelectedIndex = alItem.WeeklyOutputInteger
                        cbxDaily.SelectedIndex = alItem.DailyOutputInteger
                        Dim dragList As New List(Of ZoneItem)
                        'add in non-duplicate zones to list of zones compiled by factor
                        For Each treeNode As Tree.TreeNodeAdv In tvwZones.AllNodes
                            Dim modelEntry As ModelItem = DirectCast(treeNode.Tag, TreeItem).ModelItem
                            If modelEntry.Type = ModelItemType.Zone Then
                                Dim zoneEntry As ZoneItem = DirectCast(modelEntry, ZoneItem)
                                ' A zone under several groups is visited once per group node; the
                                ' Contains test keeps a single entry.
                                If GUIDAndFactors.ContainsKey(zoneEntry.guid) And Not dragList.Contains(zoneEntry) Then
                                    zoneEntry.export = True
                                    ' The factor comes from the XML, and export True marks the
                                    ' zone as being in the report tree.
                                    zoneEntry.factor = GUIDAndFactors.Item(zoneEntry.guid).factor
                                    dragList.Add(zoneEntry)
                                End If
                            End If
                        Next
                        'actual adding to treeview
                        For Each zoneEntry As ZoneItem In dragList
                            'group name set so can use individual node itemtype instead of ZoneItem that may not be the same
                            For Each zoneGroup As GroupItem In zoneEntry.groups.Values
                                Dim groupNode As TreeItem = zoneGroup.node
                                ' The loop runs backwards over the children and stops at the first
                                ' match, so only one node per group is removed.
                                For idx = groupNode.Nodes.Count - 1 To 0 Step -1
                                    'node checked to see if group node matches zone itemtype and removed if so
                                    Dim childNode As TreeItem = DirectCast(groupNode.Nodes(idx), TreeItem)
                                    If childNode.ModelItem Is zoneEntry Then
                                        groupNode.Nodes.Remove(childNode)
                                        Exit For
                                    End If
                                Next
                                'tests to see if group has no children and if so it removes it also from the treeview
                                If groupNode.Nodes.Count = 0 Then
                                    groupNode.Parent.Nodes.Remove(groupNode)
                                End If
                            Next
                            ' The report tree is flat: zones hang directly under the file's node2,
                            ' without group nodes.
                            Dim zoneNode As New TreeItem(zoneEntry.name, imgs.Images.Item("zone"), zoneEntry)
                            zoneEntry.tsd.node2.Nodes.Add(zoneNode)
                            If Not reportModel.Nodes.Contains(zoneEntry.tsd.node2) Then
                                reportModel.Nodes.Add(zoneEntry.tsd.node2)
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(RM.GetString("Error_XMLTSD"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            ' Only level-1 nodes are expanded here, unlike the report tree, which is fully
            ' expanded below.
            For Each treeNode As Tree.TreeNodeAdv In tvwZones.AllNodes
                If treeNode.Level = 1 Then
                    treeNode.IsExpanded = True
                End If
            Next

            If reportModel.Nodes.Count > 0 Then
                tvwReportZones.ExpandAll()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False with a message when the report tree is empty. Otherwise it stores the three
    ''' indices. A weekly or daily zone-by-zone choice (1 or 3) shows a notice and sets xlsAsDefault
    ''' True; in other cases the argument keeps the caller's value. For example, weekly 3 and daily
    ''' 0 sets it True, and the monthly choice is never checked.
    ''' </summary>
    Public Function IsValid(ByRef xlsAsDefault As Boolean) As Boolean
        If reportModel.Nodes.Count = 0 Then
            MsgBox(RM.GetString("STR_NoZones"))
            Return False
        Else
            monthly = cbxMonthly.SelectedIndex
            weekly = cbxWeekly.SelectedIndex
            daily = cbxDaily.SelectedIndex
            If weekly = 1 Or weekly = 3 Or daily = 1 Or daily = 3 Then
                MessageBox.Show(RM.GetString("AL_UseXlsOutputMessage"), RM.GetString("Notification_Notification"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                xlsAsDefault = True
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Set only for the length of a drag started from either tree; the DragOver handlers compare
    ''' against it so only moves between the two trees are accepted.
    ''' </summary>
    Private dragSource As TreeViewAdv
    ''' <summary>
    ''' zonesModel and reportModel always hold the full trees, and the drag handlers keep them
    ''' current. The filtered models are rebuilt on each filter run.
    ''' </summary>
    Private zonesModel As New TreeModel
    Private reportModel As New TreeModel
    Private filteredZonesModel As New TreeModel
    Private filteredReportModel As New TreeModel
    Private hasFloorArea As Boolean = True

    ''' <summary>
    ''' Moves zones from the report tree back to the source tree. It reads the report tree's
    ''' selection rather than the drag data.
    ''' </summary>
    Private Sub tvwZones_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragDrop
        Dim zones As New List(Of ZoneItem)
        For Each treeNode As Tree.TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim modelEntry As ModelItem = DirectCast(treeNode.Tag, TreeItem).ModelItem

            Select Case modelEntry.Type
                Case ModelItemType.TSD
                    ' With no filter, a file node stands for every zone of that file, and the
                    ' export test below skips the ones not in the report. With a filter, only the
                    ' zones shown under that node count.
                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = DirectCast(modelEntry, TSDItem)
                        For Each zoneEntry As ZoneItem In tsdEntry.zones.Values
                            If Not zones.Contains(zoneEntry) Then
                                zones.Add(zoneEntry)
                            End If
                        Next
                    Else
                        For Each child As Tree.TreeNodeAdv In treeNode.Children
                            Dim zoneEntry As ZoneItem = DirectCast(DirectCast(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not zones.Contains(zoneEntry) Then
                                zones.Add(zoneEntry)
                            End If
                        Next
                    End If

                ' The report tree has no group nodes, so no Group case is needed.
                Case ModelItemType.Zone
                    Dim zoneEntry As ZoneItem = DirectCast(modelEntry, ZoneItem)
                    If Not zones.Contains(zoneEntry) Then
                        zones.Add(zoneEntry)
                    End If
            End Select
        Next
        For Each zoneEntry As ZoneItem In zones
            ' Only zones currently in the report are moved; a zone listed twice is handled once
            ' because the list holds no duplicates.
            If zoneEntry.export Then
                Dim zoneTreeItem1 As TreeItem
                For Each zoneGroup As GroupItem In zoneEntry.groups.Values
                    Dim groupNode As TreeItem = zoneGroup.node
                    ' A group node detached when it was emptied is re-attached to its file node,
                    ' and a fresh zone node is added under each of the zone's groups.
                    If Not zoneEntry.tsd.node.Nodes.Contains(groupNode) Then
                        zoneEntry.tsd.node.Nodes.Add(groupNode)
                    End If
                    Dim zoneTreeItem2 As New TreeItem(zoneEntry.name, imgs.Images.Item("zone"), zoneEntry)
                    groupNode.Nodes.Add(zoneTreeItem2)
                Next
                zoneTreeItem1 = Nothing
                ' The report node is found by comparing the model object reference, not the name.
                For Each childNode As TreeItem In zoneEntry.tsd.node2.Nodes
                    If childNode.ModelItem Is zoneEntry Then
                        zoneTreeItem1 = childNode
                        Exit For
                    End If
                Next
                zoneEntry.tsd.node2.Nodes.Remove(zoneTreeItem1)
                ' The factor is kept here, but it is overwritten with currentMulti if the zone is
                ' dropped into the report tree again.
                zoneEntry.export = False
                If zoneEntry.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(zoneEntry.tsd.node2)
                End If
            End If
        Next
        ' With a filter active the views are copies, so they are rebuilt to show the move.
        If txtFilter.Text <> "" Then
            'refilter the trees
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    ''' <summary>
    ''' Drops are accepted only from the report tree; other sources leave the effect at None.
    ''' </summary>
    Private Sub tvwZones_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragOver
        If dragSource Is tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwZones_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwZones.ItemDrag
        ' DoDragDropSelectedNodes returns only after the drag ends, so dragSource stays set for
        ' the whole drag and is cleared afterwards.
        dragSource = tvwZones
        tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' Moves zones from the source tree into the report tree. It mirrors tvwZones_DragDrop but also
    ''' accepts group nodes.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragDrop
        Dim zones As New List(Of ZoneItem)
        For Each treeNode As Tree.TreeNodeAdv In tvwZones.SelectedNodes
            Dim modelEntry As ModelItem = DirectCast(treeNode.Tag, TreeItem).ModelItem
            Select Case modelEntry.Type
                Case ModelItemType.TSD
                    If txtFilter.Text = "" Then
                        Dim tsdEntry As TSDItem = DirectCast(modelEntry, TSDItem)
                        For Each zoneEntry As ZoneItem In tsdEntry.zones.Values
                            If Not zones.Contains(zoneEntry) Then
                                zones.Add(zoneEntry)
                            End If
                        Next
                    Else
                        For Each child As Tree.TreeNodeAdv In treeNode.Children
                            Dim zoneEntry As ZoneItem = DirectCast(DirectCast(child.Tag, TreeItem).ModelItem, ZoneItem)
                            If Not zones.Contains(zoneEntry) Then
                                zones.Add(zoneEntry)
                            End If
                        Next
                    End If

                ' A group brings in all its zones, including ones already in the report; the
                ' export test below skips those.
                Case ModelItemType.Group
                    Dim groupEntry As GroupItem = DirectCast(modelEntry, GroupItem)
                    For Each zoneEntry As ZoneItem In groupEntry.zones.Values
                        If Not zones.Contains(zoneEntry) Then
                            zones.Add(zoneEntry)
                        End If
                    Next

                Case ModelItemType.Zone
                    Dim zoneEntry As ZoneItem = DirectCast(modelEntry, ZoneItem)
                    If Not zones.Contains(zoneEntry) Then
                        zones.Add(zoneEntry)
                    End If
            End Select
        Next
        For Each zoneEntry As ZoneItem In zones
            ' Zones already in the report are skipped, so their factors stay unchanged when their
            ' file or group is dropped again.
            If (Not zoneEntry.export) Then
                Dim idx As Integer
                For Each zoneGroup As GroupItem In zoneEntry.groups.Values
                    Dim groupNode As TreeItem = zoneGroup.node
                    For idx = groupNode.Nodes.Count - 1 To 0 Step -1
                        Dim childNode As TreeItem = DirectCast(groupNode.Nodes(idx), TreeItem)
                        If childNode.ModelItem Is zoneEntry Then
                            groupNode.Nodes.Remove(childNode)
                            Exit For
                        End If
                    Next
                    If groupNode.Nodes.Count = 0 Then
                        groupNode.Parent.Nodes.Remove(groupNode)
                    End If
                Next
                Dim zoneNode As New TreeItem(zoneEntry.name, imgs.Images.Item("zone"), zoneEntry)
                ' Example: with txtMulti set to 3, each newly dropped zone gets factor 3, while
                ' zones added earlier keep theirs.
                zoneEntry.factor = currentMulti
                zoneEntry.tsd.node2.Nodes.Add(zoneNode)
                zoneEntry.export = True
                ' The file's node2 joins the report model with its first zone, and the tree is
                ' only expanded at that point.
                If Not reportModel.Nodes.Contains(zoneEntry.tsd.node2) Then
                    reportModel.Nodes.Add(zoneEntry.tsd.node2)
                    tvwReportZones.ExpandAll()
                End If
                ' The filtered views are rebuilt after each moved zone, inside the loop.
                If txtFilter.Text <> "" Then
                    'refilter the trees
                    filterTreeView(filterUsingString(txtFilter.Text))
                End If
            End If

        Next

    End Sub

    Private Sub tvwReportZones_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is tvwZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwReportZones_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = tvwReportZones
        tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' Integer.TryParse accepts surrounding spaces, so "04" or " 4" becomes 4 and the text is
    ''' rewritten as "4". Inputs like "2.5", "0" or "-2" are rejected and focus returns to the box,
    ''' leaving currentMulti unchanged.
    ''' </summary>
    Private Sub txtMulti_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMulti.Leave
        Dim newVal As Integer
        If Not Integer.TryParse(txtMulti.Text, newVal) Then
            MsgBox(RM.GetString("pnlTSDAnnualLoads_InvalidInput"))
            txtMulti.Focus()
        Else
            If newVal < 1 Then
                MsgBox(RM.GetString("pnlTSDAnnualLoads_MultiplicityMustBePositive"))
                txtMulti.Focus()
            Else
                currentMulti = newVal
                txtMulti.Text = currentMulti.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only zone nodes in the report selection take the factor; file nodes are ignored. Filtered
    ''' copies point at the same ZoneItems, so this works in either view.
    ''' </summary>
    Private Sub btnMulti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMulti.Click
        For Each treeNode As Tree.TreeNodeAdv In tvwReportZones.SelectedNodes
            Dim theTreeItem As TreeItem = DirectCast(treeNode.Tag, TreeItem)
            If theTreeItem.ModelItem.Type = ModelItemType.Zone Then
                Dim zoneEntry As ZoneItem = DirectCast(theTreeItem.ModelItem, ZoneItem)
                zoneEntry.factor = currentMulti
            End If
        Next
        ' Refresh redraws the rows so the Multi values show the new factor.
        tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' Copies the monthly index unless Populate is in its init step.
    ''' </summary>
    Private Sub chkAnnual_CheckedChanged(sender As Object, e As EventArgs)
        If Not init Then
            monthly = cbxMonthly.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Setting Checked to False raises this handler again, but the condition is then false, so it
    ''' stops there. Nothing in this class enables the box again.
    ''' </summary>
    Private Sub chkFloorArea_CheckedChanged(sender As Object, e As EventArgs) Handles chkFloorArea.CheckedChanged
        If Not hasFloorArea And chkFloorArea.Checked Then
            MsgBox(RM.GetString("AL_FloorAreaMessage"), MsgBoxStyle.Exclamation)
            chkFloorArea.Checked = False
            chkFloorArea.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A tree node that carries its model object; the drag, filter and multiplier code reads
    ''' ModelItem back from TreeNodeAdv.Tag.
    ''' </summary>
    Class TreeItem
        Inherits Tree.Node
        Public ModelItem As ModelItem

        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            MyBase.new()
            Text = name
            Image = img
            ModelItem = item
        End Sub

        ''' <summary>
        ''' Gives the factor as text for zone rows, and an empty string for file or group rows or
        ''' when no item is set.
        ''' </summary>
        Public ReadOnly Property Multi As String
            Get
                If ModelItem Is Nothing Then
                    Return ""
                ElseIf ModelItem.Type = ModelItemType.Zone Then
                    Return DirectCast(ModelItem, ZoneItem).factor.ToString
                Else
                    Return ""
                End If
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of the model objects. Type is overridden by each subclass and drives the Select Case in
    ''' the drag handlers, while name is written to XML as the element Name.
    ''' </summary>
    Public Class ModelItem
        <XmlElement("Name")> Public name As String
        Public Overridable ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
        Public Sub New()
            MyBase.new()
        End Sub
    End Class


    ''' <summary>
    ''' node is the file's root in the zones tree, and node2 its root in the report tree. zones is
    ''' keyed by file path plus GUID, and groups by group name.
    ''' </summary>
    Public Class TSDItem
        Inherits ModelItem
        Public node As TreeItem
        Public node2 As TreeItem
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)
        Public filepath As String

        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property

        Public Sub New()
            MyBase.new()
        End Sub
    End Class

    ''' <summary>
    ''' node is the group's node in the zones tree, which may be detached while empty. zones uses
    ''' the same path-plus-GUID keys as TSDItem.zones.
    ''' </summary>
    Public Class GroupItem
        Inherits ModelItem
        Public node As TreeItem
        Public tsd As TSDItem
        Public zones As New Dictionary(Of String, ZoneItem)

        Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property

        Public Sub New()
            MyBase.new()
        End Sub
    End Class

    ''' <summary>
    ''' Also the element type of ALXMLItem.ALZoneItemList. Only Name, GUID, Factor and Export are
    ''' read from XML, because tsd and groups point back into the model and are excluded. factor
    ''' starts at 1, and export True means the zone is in the report tree.
    ''' </summary>
    Public Class ZoneItem
        Inherits ModelItem
        <XmlElement("GUID")> Public guid As String
        <XmlIgnore()> Public tsd As TSDItem
        <XmlIgnore()> Public groups As New Dictionary(Of String, GroupItem)
        <XmlElement("Factor")> Public factor As Integer = 1
        <XmlElement("Export")> Public export As Boolean

        <XmlIgnore()> Public Overrides ReadOnly Property Type() As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property

        Public Sub New()
            MyBase.new()
        End Sub
    End Class

    Public Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

    ''' <summary>
    ''' An empty filter puts the full models back and restores the expansion used after Populate.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If txtFilter.Text = "" Then
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            tvwReportZones.ExpandAll()
            For Each treeNode As Tree.TreeNodeAdv In tvwZones.AllNodes
                If treeNode.Level = 1 Then
                    treeNode.IsExpanded = True
                End If
            Next
        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    ''' <summary>
    ''' Regex.Escape makes the text match literally and anywhere in the name, ignoring case. For
    ''' example, "off" matches "Office 2", and "a.b" matches only a real dot. Matching ZoneItems are
    ''' returned across all files in file order, and the collection is empty when nothing matches.
    ''' </summary>
    Public Function filterUsingString(str As String) As Microsoft.VisualBasic.Collection
        Dim strText As String = str
        Dim foundZoneNodes As New Collection
        For Each tsdEntry As TSDItem In model
            For Each zoneEntry As ZoneItem In tsdEntry.zones.Values
                Dim zoneRegex As New Regex(Regex.Escape(strText), RegexOptions.IgnoreCase)
                If zoneRegex.IsMatch(zoneEntry.name) Then
                    foundZoneNodes.Add(zoneEntry)
                End If
            Next
        Next
        Return foundZoneNodes
    End Function

    ''' <summary>
    ''' Builds flat copies in which every file node appears, even with no matches. Exported zones go
    ''' under the report copy and the rest under the zones copy. A view is swapped only when its
    ''' full model has nodes, so an empty report tree keeps showing reportModel.
    ''' </summary>
    Public Sub filterTreeView(foundZoneNodes As Microsoft.VisualBasic.Collection)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()
        For Each tsdEntry As TSDItem In model
            Dim tsdZoneItemNode As New TreeItem(tsdEntry.name, imgs.Images.Item("TSDDoc"), tsdEntry)
            Dim tsdZoneItemNode2 As New TreeItem(tsdEntry.name, imgs.Images.Item("TSDDoc"), tsdEntry)

            For Each zoneEntry As ZoneItem In foundZoneNodes
                Dim zoneNode As New TreeItem(zoneEntry.name, imgs.Images.Item("Zone"), zoneEntry)
                If zoneEntry.tsd Is tsdEntry Then
                    If zoneEntry.export Then
                        tsdZoneItemNode2.Nodes.Add(zoneNode)
                    Else
                        tsdZoneItemNode.Nodes.Add(zoneNode)
                    End If
                End If
            Next
            filteredReportModel.Nodes.Add(tsdZoneItemNode2)
            filteredZonesModel.Nodes.Add(tsdZoneItemNode)
        Next
        If zonesModel.Nodes.Count > 0 Then
            tvwZones.Model = filteredZonesModel
        End If
        If reportModel.Nodes.Count > 0 Then
            tvwReportZones.Model = filteredReportModel
        End If
        tvwZones.ExpandAll()
        tvwReportZones.ExpandAll()
    End Sub

End Class
