Imports System.Xml
Imports System.Xml.Serialization
Imports System.Text.RegularExpressions
Imports TSD
Imports CYDAFEN.Controls
Imports System.IO

Partial Public Class pnlDomOverheat


    'CONSTANTS
    Const WindSpeedColumn As Integer = 3

    'The List that will contain the TSDItems which contain most of the data 
    Public model As New List(Of TSDItem)
    'Starts out empty. Everytime a model is created in Populate, the model gets added to this list

    'GRAPHICAL MODEL OF THE DATA
    Private zonesModel As New Controls.Tree.TreeModel
    Private reportModel As New Controls.Tree.TreeModel

    Private filteredZonesModel As New Controls.Tree.TreeModel
    Private filteredReportModel As New Controls.Tree.TreeModel

    'The treeview that the current drag started from
    Private dragSource As Controls.Tree.TreeViewAdv

    ''' <summary>
    ''' Shared across every instance of the panel. WindOrFanSpeed reads it, so it decides which zone
    ''' value the speed column shows and edits.
    ''' </summary>
    Private Shared _version As Data.Enums.TM59Version = Data.Enums.TM59Version.V2017

    ''' <summary>
    ''' The node type used by both trees. Every node's Tag is read back as a TreeItem to reach its
    ''' ModelItem.
    ''' </summary>
    Public Class TreeItem
        Inherits Controls.Tree.Node
        Public ModelItem As ModelItem
        Public Sub New(ByVal name As String, ByVal img As Image, ByVal item As ModelItem)
            MyBase.New()
            Me.Text = name
            Me.Image = img
            Me.ModelItem = item

            If Me.ModelItem.Type = ModelItemType.Zone Then
                Dim zoneItem As ZoneItem = DirectCast(Me.ModelItem, ZoneItem)
                ' The converter starts from the stored SI wind speed, so the displayed value is in
                ' the user's unit.
                convWindSpeed.Init(zoneItem.windspeed.Value, 32)
                WindSpeedField = zoneItem.windspeed.Value
            End If
        End Sub
        Public ReadOnly Property RoomUse As String
            Get
                If ModelItem Is Nothing Then Return ""
                If ModelItem.Type = ModelItemType.Zone Then Return DirectCast(ModelItem, ZoneItem).roomUse
                Return ""
            End Get
        End Property
        Public ReadOnly Property SystemType As String
            Get
                If ModelItem Is Nothing Then Return ""
                If ModelItem.Type = ModelItemType.Zone Then Return DirectCast(ModelItem, ZoneItem).systemType
                Return ""
            End Get
        End Property


        Private convWindSpeed As New TasConv.TasUnit
        Private WindSpeedField As Single = 0.1

        'WindSpeed is always in metres per second
        Public Property WindSpeed As String
            Get
                If ModelItem Is Nothing Then Return ""
                Select Case ModelItem.Type
                    Case ModelItemType.Zone
                        Return Math.Round(convWindSpeed.GetDisplayVal, 5)
                End Select
                Return ""
            End Get
            Set(value As String)
                Dim number As Double
                If Double.TryParse(value, number) Then
                    If number < 0.1 Then number = 0.1
                    If number > 10 Then number = 10
                    ' Clamping happens on the display value, before conversion to SI, so the 0.1
                    ' to 10 bounds are in the user's chosen unit, not in metres per second.
                    convWindSpeed.SetDisplayVal(number)
                    WindSpeedField = convWindSpeed.GetSIVal()
                    If Me.ModelItem IsNot Nothing AndAlso Me.ModelItem.Type = ModelItemType.Zone Then DirectCast(ModelItem, ZoneItem).windspeed = WindSpeedField

                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored as entered after clamping to the range 0 to 10, without unit conversion. An unset
        ''' value is shown as "0".
        ''' </summary>
        Public Property CeilingFanSpeed As String
            Get
                If ModelItem Is Nothing Then Return ""
                If ModelItem.Type = ModelItemType.Zone Then
                    Dim zoneItem As ZoneItem = DirectCast(ModelItem, ZoneItem)
                    If zoneItem.CeilingFanSpeed.HasValue Then Return zoneItem.CeilingFanSpeed.Value.ToString Else Return "0"
                End If
                Return ""
            End Get
            Set(value As String)
                Dim number As Double
                If Double.TryParse(value, number) Then
                    If number < 0 Then number = 0
                    If number > 10 Then number = 10
                    If Me.ModelItem IsNot Nothing AndAlso Me.ModelItem.Type = ModelItemType.Zone Then
                        DirectCast(ModelItem, ZoneItem).CeilingFanSpeed = number
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Bound to the speed column through DataPropertyName "WindOrFanSpeed". The shared _version
        ''' picks which value it reads and writes.
        ''' </summary>
        Public Property WindOrFanSpeed As String
            Get
                If _version = Data.Enums.TM59Version.V2017 Then
                    Return Me.WindSpeed
                Else
                    Return Me.CeilingFanSpeed
                End If
            End Get
            Set(value As String)
                If _version = Data.Enums.TM59Version.V2017 Then
                    Me.WindSpeed = value
                Else
                    Me.CeilingFanSpeed = value
                End If
            End Set
        End Property

    End Class

    Enum ModelItemType
        TSD
        Group
        Zone
    End Enum

    Class ModelItem
        <System.Xml.Serialization.XmlElement("Name")>
        Public name As String
        Overridable ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class

    Class TSDItem
        Inherits ModelItem
        Public node As TreeItem 'Stores the node corresponding to this TSD when its in the zones treeView
        Public node2 As TreeItem 'Stores the node corresponding to this TSD when its in the report treeView
        Public groups As New Dictionary(Of String, GroupItem)
        Public zones As New Dictionary(Of String, ZoneItem)
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.TSD
            End Get
        End Property
    End Class
    Class GroupItem
        Inherits ModelItem
        Public node As TreeItem 'Stores the node corresponding to this Zone Group
        Public tsd As TSDItem
        Public zones As New Dictionary(Of String, ZoneItem)
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Group
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Serialized into the saved XML, so the element names are the file format. tsd and groups are
    ''' ignored because they point back to objects that reference this zone.
    ''' </summary>
    Class ZoneItem
        Inherits ModelItem

        <System.Xml.Serialization.XmlElement("GUID")>
        Public guid As String

        <System.Xml.Serialization.XmlIgnore>
        Public tsd As TSDItem
        <System.Xml.Serialization.XmlIgnore>
        Public groups As New Dictionary(Of String, GroupItem)

        <System.Xml.Serialization.XmlElement("Factor")>
        Public factor As Integer = 1
        ''' <summary>
        ''' -1 means no selection, matching a ComboBox SelectedIndex with nothing chosen.
        ''' </summary>
        <System.Xml.Serialization.XmlElement("RoomUseInt")>
        Public roomUseInt As Integer = -1
        <System.Xml.Serialization.XmlElement("RoomUse")>
        Public roomUse As String

        <System.Xml.Serialization.XmlElement("SystemTypeInt")>
        Public systemTypeInt As Integer = -1
        <System.Xml.Serialization.XmlElement("SystemType")>
        Public systemType As String

        <System.Xml.Serialization.XmlElement("Export")>
        Public export As Boolean

        <System.Xml.Serialization.XmlIgnore>
        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Zone
            End Get
        End Property
        ''' <summary>
        ''' Held in metres per second, and 0.1 is the lower limit the setter enforces.
        ''' </summary>
        <System.Xml.Serialization.XmlElement("WindSpeed")>
        Public Property windspeed As Double? = 0.1
        <System.Xml.Serialization.XmlElement("CeilingFanSpeed")>
        Public Property CeilingFanSpeed As Double? = Nothing

    End Class

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStaticUIElements()
    End Sub

    ''' <summary>
    ''' The two categories give index 0 and 1, and index 1 is the default. RefreshUI fills the
    ''' room-use and system-type combos before any version event fires.
    ''' </summary>
    Private Sub SetStaticUIElements()
        lblTSDZones.Text = reportGlobals.RM.GetString("pnlBB101_lblTSDZones")
        grpZones.Text = reportGlobals.RM.GetString("pnlBB101_grpZones")
        grpReportZones.Text = reportGlobals.RM.GetString("pnlBB101_grpReportZones")

        grpOptions.Text = reportGlobals.RM.GetString("pnlTSDPeakLoads_grpOptions")
        chkWeather.Text = reportGlobals.RM.GetString("pnlDFES_Output_Weather_Data")
        lblBuildngCat.Text = reportGlobals.RM.GetString("DFES_lblBuildingCat")
        cmbBuildingCat.Items.Add(reportGlobals.RM.GetString("DFES_CategoryI"))
        cmbBuildingCat.Items.Add(reportGlobals.RM.GetString("DFES_CategoryII"))
        cmbBuildingCat.SelectedIndex = 1
        chkDaybydayResults.Text = reportGlobals.RM.GetString("DFES_cbxDay")
        lblFilter.Text = reportGlobals.RM.GetString("pnlDFES_lblFilter")

        lblRoomUse.Text = reportGlobals.RM.GetString("pnlDomOverheat_lblRoomUse")
        lblSystemType.Text = reportGlobals.RM.GetString("pnlDomOverheat_lblSystemType")
        btnSet.Text = reportGlobals.RM.GetString("pnlDomOverheat_btnSet")
        RefreshUI(Data.Enums.TM59Version.V2017)
    End Sub

    ''' <summary>
    ''' The shared _version is set only after the combos are rebuilt and the zone data remapped.
    ''' Until then, WindOrFanSpeed still uses the previous version.
    ''' </summary>
    Private Sub SetVersion(version As Data.Enums.TM59Version)
        RefreshUI(version)
        UpdateData(version)
        _version = version

    End Sub
    Private Sub UpdateData(version As Data.Enums.TM59Version)
        ' Only the switch to 2017 needs remapping. Room-use indices 3 and 4 become 2 ("Other") and
        ' system-type indices from 2 upward become 1 (mechanical ventilation), because the 2017
        ' lists only have three room uses and two system types.
        If version = Data.Enums.TM59Version.V2026 Then Return
        For Each item In Me.tvwReportZones.AllNodes
            Dim treeItem = CType(item.Tag, TreeItem)
            If treeItem.ModelItem.Type = ModelItemType.Zone Then
                Dim zoneItem = CType(treeItem.ModelItem, ZoneItem)
                If zoneItem.roomUseInt = 3 OrElse zoneItem.roomUseInt = 4 Then
                    zoneItem.roomUseInt = 2
                    zoneItem.roomUse = reportGlobals.RM.GetString("pnlDomOverheat_Other")
                End If
                If zoneItem.systemTypeInt >= 2 Then
                    zoneItem.systemTypeInt = 1
                    zoneItem.systemType = reportGlobals.RM.GetString("pnlDomOverheat_MechVent")
                End If
            End If
        Next
        Me.tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' The order of the combo items defines the integers stored in roomUseInt and systemTypeInt,
    ''' which are saved to XML and checked in UpdateData. Reordering them changes what saved files
    ''' mean.
    ''' </summary>
    Private Sub RefreshUI(version As Data.Enums.TM59Version)
        cmbRoomUse.Items.Clear()
        cmbSystemType.Items.Clear()
        cmbRoomUse.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_Bedroom"))
        cmbRoomUse.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_LR_Kitchen"))
        cmbRoomUse.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_Other"))
        If version = Data.Enums.TM59Version.V2026 Then
            cmbRoomUse.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_HomeOffice"))
        End If
        cmbSystemType.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_NatVent"))
        cmbSystemType.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_MechVent"))
        If version = Data.Enums.TM59Version.V2026 Then
            cmbSystemType.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_MechCooled"))
            cmbSystemType.Items.Add(reportGlobals.RM.GetString("pnlDomOverheat_Communal"))
        End If
        cmbRoomUse.SelectedIndex = 0
        cmbSystemType.SelectedIndex = 0

        Dim convWindSpeed As New TasConv.TasUnit
        convWindSpeed.Init(1, 32)
        If version = Data.Enums.TM59Version.V2017 Then
            tvwReportZones.Columns.Item(WindSpeedColumn).Header = String.Format("Wind Speed ({0})", convWindSpeed.GetUnitString)
        Else
            tvwReportZones.Columns.Item(WindSpeedColumn).Header = String.Format("Ceiling Fan Speed ({0})", convWindSpeed.GetUnitString)
        End If


    End Sub

    ''' <summary>
    ''' Resetting the index to 0 calls SetVersion only if the index actually changes. The speed
    ''' column stays hidden until ceiling fans are checked.
    ''' </summary>
    Public Function Populate(tsdfiles As List(Of String)) As Boolean
        cmbTM59Version.SelectedIndex = 0
        tvwReportZones.Columns.Item(WindSpeedColumn).IsVisible = False

        Try
            ' reportGlobals.tsdDoc serves only the first file. tsdDoc is set to Nothing at the end
            ' of each pass, so later files open their own document.
            Dim tsdDoc As TSD.TSDDocument = reportGlobals.tsdDoc


            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()

            'BUILD MODEL OF THE DATA
            'tsdfiles is a list of file names
            'if tsdfiles is empty add a new entry into the list of files - file path

            If tsdfiles.Count = 0 Then tsdfiles.Add(reportGlobals.FilePath)


            'go through each selected file and extract relevant info 
            For Each file As String In tsdfiles
                If tsdDoc Is Nothing Then
                    tsdDoc = Nothing
                    'opens the tsd file for this loop using the tas API
                    CYDAFEN.Controls.Retry.RetryAction(Sub() tsdDoc = New TSD.TSDDocumentClass, 5, 100)
                    If Not tsdDoc.openReadOnly(file) Then
                        CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                        Throw New Exception(reportGlobals.FmtStr("TSDOpenError", file))
                    End If
                End If

                If CYDAFEN.Controls.FileAccess.TryOpenFileReadOnly(tsdDoc.SimulationData.buildingPath, False) = False Then
                    If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If

                'There's a bug in the TasAPI and we need to open and close the building file before getting the period, 
                'otherwise we get the period of the last tsd file openend.

                If tsdDoc.SimulationData.firstDay > 1 Or tsdDoc.SimulationData.lastDay < 365 Then
                    ' The report needs a whole-year simulation: day 1 through day 365. Anything
                    ' shorter stops loading.
                    MessageBox.Show(reportGlobals.FmtStr("DomOverheat_TSDNotWholeYearError", tsdDoc.SimulationData.firstDay.ToString, tsdDoc.SimulationData.lastDay.ToString), reportGlobals.RM.GetString("Error1"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                    tsdDoc = Nothing
                    Return False
                End If

                'This is the tsdModel
                Dim model As New TSDItem
                'Set name to just TSD name without the path
                model.name = file.Replace("/", "\").Split("\"c).Last
                Me.model.Add(model)

                'Go through the List of Zone Groups and add them to the model
                Dim ZoneDataGroupIndex As Integer = 1
                While tsdDoc.SimulationData.GetZoneDataGroup(ZoneDataGroupIndex) IsNot Nothing
                    Dim ZoneDataGroup As ZoneDataGroup = tsdDoc.SimulationData.GetZoneDataGroup(ZoneDataGroupIndex)

                    'Check to see if Zone Group is new. and if it is, add it to the model
                    Dim groupModel As GroupItem
                    ' Groups are keyed by name, so two zone groups with the same name merge into
                    ' one GroupItem.
                    If model.groups.ContainsKey(ZoneDataGroup.name) Then
                        groupModel = model.groups.Item(ZoneDataGroup.name)
                    Else
                        groupModel = New GroupItem
                        groupModel.name = ZoneDataGroup.name
                        groupModel.tsd = model
                        model.groups.Add(ZoneDataGroup.name, groupModel)
                    End If

                    'Go through each zone in that Zone Group and add it to the model
                    Dim ZoneIndex2 As Integer = 1
                    While ZoneDataGroup.GetZoneData(ZoneIndex2) IsNot Nothing
                        Dim ZoneData As ZoneData = ZoneDataGroup.GetZoneData(ZoneIndex2)

                        'Check to see if Zone is new. and if it is, add it to the model
                        Dim zoneModel As ZoneItem
                        ' Zones are keyed by GUID, so a zone listed in several groups gets a
                        ' single ZoneItem. That item is linked to each of its groups.
                        If model.zones.ContainsKey(ZoneData.zoneGUID) Then
                            zoneModel = model.zones.Item(ZoneData.zoneGUID)
                        Else
                            zoneModel = New ZoneItem
                            zoneModel.name = ZoneData.name
                            zoneModel.guid = ZoneData.zoneGUID
                            zoneModel.tsd = model
                            model.zones.Add(zoneModel.guid, zoneModel)
                        End If

                        'See if Zone has same Zone Group. If not add Zone Group
                        If zoneModel.groups.ContainsKey(groupModel.name) = False Then
                            zoneModel.groups.Add(groupModel.name, groupModel)
                        End If

                        'See if Zone Group has the same Zone. If not add the Zone
                        If groupModel.zones.ContainsKey(zoneModel.guid) = False Then
                            groupModel.zones.Add(zoneModel.guid, zoneModel)
                        End If

                        ZoneIndex2 += 1
                    End While
                    ZoneDataGroupIndex += 1
                End While

                'Add all Zones not in a Zone Group
                Dim noGroup As New GroupItem
                ' This name is also the dictionary key. A real zone group with the same name would
                ' make the Add below throw.
                noGroup.name = "<No Zone Group>"
                noGroup.tsd = model

                Dim zoneIndex As Integer = 1
                ' Only zones not already found through a zone group end up under the no-group
                ' entry.
                While tsdDoc.SimulationData.GetBuildingData.GetZoneData(zoneIndex) IsNot Nothing
                    Dim zoneData As TSD.ZoneData = tsdDoc.SimulationData.GetBuildingData.GetZoneData(zoneIndex)

                    Dim ZoneItem As ZoneItem = Nothing
                    If model.zones.ContainsKey(zoneData.zoneGUID) = False Then
                        ZoneItem = New ZoneItem
                        ZoneItem.name = zoneData.name
                        ZoneItem.guid = zoneData.zoneGUID
                        ZoneItem.tsd = model
                        model.zones.Add(ZoneItem.guid, ZoneItem)
                        ZoneItem.groups.Add(noGroup.name, noGroup)
                        noGroup.zones.Add(ZoneItem.guid, ZoneItem)
                    End If
                    zoneIndex += 1
                End While
                ' The no-group entry is added only when it holds zones, so no empty group node is
                ' created.
                If noGroup.zones.Count > 0 Then
                    model.groups.Add(noGroup.name, noGroup)
                End If

                ' The document shared through reportGlobals is left open. Only documents opened by
                ' this loop are released.
                If tsdDoc IsNot reportGlobals.tsdDoc Then CYDAFEN.Controls.FileAccess.ClearCOMObject(tsdDoc)
                tsdDoc = Nothing
            Next


            'BUILD TREE VIEW REPRESENTATION OF DATA
            'The tsd file name is set as the root of the treeview representation of the data
            For Each tsdModel In Me.model


                ' Each tree gets its own root node for the file. node sits in the zones tree and
                ' node2 in the report tree, so moving zones never shares a node between the two.
                Dim tsdNode = New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                Dim tsdNode2 = New TreeItem(tsdModel.name, imgs.Images("tsddoc"), tsdModel)
                'The zones and groups in the treeview representation of the data show which TSD they belong to by having that TSD node as an ancestor
                tsdModel.node = tsdNode
                tsdModel.node2 = tsdNode2
                ' The report tree's root is added only when its first zone is moved in, and
                ' removed when its last zone leaves.
                zonesModel.Nodes.Add(tsdNode)
                'The zone groups in the treeview representation of the data is have the TSD node as an ancestor and they are the parent of the zones they contain
                For Each group In tsdModel.groups.Values
                    Dim groupNode As New TreeItem(group.name, imgs.Images("zonegroup"), group)
                    group.node = groupNode
                    tsdNode.Nodes.Add(groupNode)
                    'The zones in the treeview representation of the data have their zone group as a parent.
                    For Each zone In group.zones.Values
                        ' A zone in several groups gets a separate node under each group. Moving
                        ' it must remove or re-add all of them.
                        Dim zoneNode As New TreeItem(zone.name, imgs.Images("zone"), zone)
                        groupNode.Nodes.Add(zoneNode)

                    Next
                Next
            Next


            'Connect item sources
            tvwZones.Model = zonesModel
            tvwReportZones.Model = reportModel
            ' Any failure while reading the saved selections reports an error and returns False,
            ' even though both trees have already been built.
            Try
                'We need to check if there is and Report XMLs folder. For the case where there are multiple tsd files, we use only the first one
                Dim locationTSD = tsdfiles(0).Replace("/", "\").LastIndexOf("\")
                ' For example, "C:\proj\run.tsd" gives "C:\proj\Report XMLs" and "runDomOv2.xml".
                Dim path = tsdfiles(0).Replace("/", "\").Substring(0, locationTSD).Insert(locationTSD, "\Report XMLs")
                Dim xmlfilename = tsdfiles(0).Replace("\", "/").Split("/"c).Last.Replace(".tsd", "DomOv2.xml")
                Dim fileExists = File.Exists(path.Insert(path.Length, "\" + xmlfilename))
                ' The DomOv2 file name is tried first. The DomOv name is used only when that file
                ' is absent.
                If Not fileExists Then
                    xmlfilename = tsdfiles(0).Replace("\", "/").Split("/"c).Last.Replace(".tsd", "DomOv.xml")
                    fileExists = File.Exists(path.Insert(path.Length, "\" + xmlfilename))
                End If
                If fileExists Then
                    Dim result1 As DomOverheatXMLItem
                    Using reader As New StreamReader(path.Insert(path.Length, "\" + xmlfilename))
                        Dim xmlserializer1 As New XmlSerializer(GetType(DomOverheatXMLItem))
                        result1 = xmlserializer1.Deserialize(reader)
                        reader.Close()
                    End Using
                    Dim dictionary1 As New Dictionary(Of String, ZoneItem)
                    For Each item As ZoneItem In result1.DomOverheatZoneList
                        ' A GUID repeated in the saved file makes Add throw, and loading then
                        ' fails through the catch below.
                        dictionary1.Add(item.guid, item)
                    Next
                    Me.chkWeather.Checked = result1.DomOverheatArgsClass.showWeatherTable
                    ' Only two building categories exist, so a saved value outside 0 to 1 throws
                    ' and loading fails.
                    Me.cmbBuildingCat.SelectedIndex = result1.DomOverheatArgsClass.selectedCatInt
                    Me.chkDaybydayResults.Checked = result1.DomOverheatArgsClass.dayByDayBreakdown
                    Me.chkCeilingFans.Checked = result1.DomOverheatArgsClass.customWindSpeeds
                    ' Setting the index fires SetVersion now, while the report tree is still
                    ' empty, so UpdateData does not remap the room-use and system-type indices
                    ' copied in below. "2026" gives index 1; any other value, including a missing
                    ' one, gives index 0.
                    Me.cmbTM59Version.SelectedIndex = If(result1.DomOverheatArgsClass.Version = "2026", 1, 0)
                    Dim selectedZones As New List(Of ZoneItem)
                    ' A zone can appear once per group in this tree. selectedZones makes sure each
                    ' one is restored only once.
                    For Each item In Me.tvwZones.AllNodes
                        Dim zone As ModelItem = CType(item.Tag, TreeItem).ModelItem
                        If zone.Type = ModelItemType.Zone Then
                            Dim zoneItem As ZoneItem = CType(zone, ZoneItem)
                            If (dictionary1.ContainsKey(zoneItem.guid) And (Not selectedZones.Contains(zoneItem))) Then
                                zoneItem.export = True
                                zoneItem.roomUseInt = dictionary1.Item(zoneItem.guid).roomUseInt
                                zoneItem.systemTypeInt = dictionary1.Item(zoneItem.guid).systemTypeInt
                                zoneItem.roomUse = dictionary1.Item(zoneItem.guid).roomUse
                                zoneItem.systemType = dictionary1.Item(zoneItem.guid).systemType
                                zoneItem.windspeed = dictionary1.Item(zoneItem.guid).windspeed
                                zoneItem.CeilingFanSpeed = dictionary1.Item(zoneItem.guid).CeilingFanSpeed
                                selectedZones.Add(zoneItem)
                            End If
                        End If
                    Next
                    For Each zoneItem As ZoneItem In selectedZones
                        For Each groupItem In zoneItem.groups.Values
                            ' Check if the node is present in the 'zones' treeview, even though the zone is selected. If it is, remove the
                            ' old master treeItem node and add new childNode treeItem node to the 'reports' treeview
                            Dim groupTreeItem As TreeItem = groupItem.node
                            ' Iterating backwards keeps the remaining indices valid when a node is
                            ' removed. Each group holds at most one node per zone.
                            For i As Integer = groupTreeItem.Nodes.Count - 1 To 0 Step -1
                                Dim zoneTreeItem As TreeItem = groupTreeItem.Nodes(i)
                                Dim zone As ZoneItem = zoneTreeItem.ModelItem
                                If zone Is zoneItem Then
                                    groupTreeItem.Nodes.Remove(zoneTreeItem)
                                    Exit For
                                End If
                            Next
                            ' An emptied group node is dropped here. tvwZones_DragDrop re-adds it
                            ' when a zone comes back.
                            If groupTreeItem.Nodes.Count = 0 Then 'Delete group tree node if this is the last zone in the zone group
                                groupTreeItem.Parent.Nodes.Remove(groupTreeItem)
                            End If
                        Next


                        'Create the node for the selected zone and add it to the 'Reports Selected' panel
                        Dim rdy As New TreeItem(zoneItem.name, imgs.Images("zone"), zoneItem)
                        zoneItem.tsd.node2.Nodes.Add(rdy)
                        If Not reportModel.Nodes.Contains(zoneItem.tsd.node2) Then reportModel.Nodes.Add(zoneItem.tsd.node2)
                    Next
                End If

            Catch ex As Exception
                MessageBox.Show(reportGlobals.RM.GetString("Error_XMLTSD"), reportGlobals.RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            ' Expands the file nodes only, so group nodes stay collapsed.
            For Each nnItem As Controls.Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                If nnItem.Level = 1 Then
                    nnItem.IsExpanded = True
                End If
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
    ''' The right-click menu for setting speeds needs this box checked as well.
    ''' </summary>
    Private Sub CeilingFanCheckboxChanged(sender As Object, e As EventArgs) Handles chkCeilingFans.CheckedChanged
        tvwReportZones.Columns.Item(WindSpeedColumn).IsVisible = chkCeilingFans.Checked
    End Sub

    ''' <summary>
    ''' Besides validating, this changes data. With ceiling fans unchecked, every loaded zone's wind
    ''' speed is reset to 0.1 m/s, and any custom values are lost.
    ''' </summary>
    Public Function IsValid() As Boolean

        'NUMBER OF File CHECK
        'If no zones are selected. have to select atleast 1 zone
        If reportModel.Nodes.Count = 0 Then
            ' Report roots are removed together with their last zone, so no root means no zone is
            ' exported.
            MsgBox("No zones selected for report!")
            Return False
        End If
        Dim allzones As New List(Of ZoneItem)
        model.ForEach(Sub(x) allzones.AddRange(x.zones.Values))
        If chkCeilingFans.Checked Then
            ' windspeed is stored in metres per second, so 0.8 is compared in SI. The converter
            ' only formats 0.8 for the message in the user's unit. The check covers all loaded
            ' zones, not just those in the report.
            If allzones.Where(Function(zone) zone.windspeed > 0.8).Count > 0 Then
                Dim convWindSpeed As New TasConv.TasUnit
                convWindSpeed.Init(0.8, 32)
                If MessageBox.Show(String.Format(reportGlobals.RM.GetString("WindSpeedExceeded"), convWindSpeed.GetDisplayString), reportGlobals.RM.GetString("WindSpeedExceededTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                    Return False
                End If
            End If
        Else
            For Each zone In allzones
                zone.windspeed = 0.1
            Next
        End If

        ' Only the first file's zones are passed on. The dictionary holds unexported zones too,
        ' and their export flag marks which are in the report.
        reportGlobals.args = New pnlDomOverheatArgClass With {
            .model = Me.model(0).zones,
            .selectedCatInt = Me.cmbBuildingCat.SelectedIndex,
            .selectedCat = TryCast(Me.cmbBuildingCat.SelectedItem, String),
            .showWeatherTable = chkWeather.Checked,
            .dayByDayBreakdown = chkDaybydayResults.Checked,
            .customWindSpeeds = chkCeilingFans.Checked,
            .Version = IIf(_version = Data.Enums.TM59Version.V2017, "2017", "2026")}
        Return True
    End Function

    ''' <summary>
    ''' Moves zones from the report tree back to the zones tree. The report tree has only file and
    ''' zone nodes, so there is no group case.
    ''' </summary>
    Private Sub tvwZones_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragDrop
        'GET ALL THE SELECTED NODES 
        'returns list of selected nodes
        Dim selectedNodes = Me.tvwReportZones.SelectedNodes
        Dim selectedItems = New List(Of ZoneItem)

        'GETTING ITEMS FROM THE NODES
        For Each node In selectedNodes
            'getting the model item at the node
            Dim item = CType(node.Tag, TreeItem).ModelItem
            'getting the type of the item
            Dim type = item.Type
            'types include TSD, ZoneGroup and Zone
            Select Case type
                'Add all the zones in the TSD to the list of model Zone items
                Case ModelItemType.TSD
                    'if filtered, only select filtered items
                    If txtFilter.Text = "" Then
                        ' This includes zones that are not in the report. The export check below
                        ' skips them.
                        Dim selectedItem As TSDItem = item
                        For Each zoneItem In selectedItem.zones.Values
                            'add the unselected zones to listofselected nodes
                            If Not selectedItems.Contains(zoneItem) Then
                                selectedItems.Add(zoneItem)
                            End If
                        Next
                    Else
                        ' While filtered, only the zones visible under the file node are moved.
                        For Each zonenode As Controls.Tree.TreeNodeAdv In node.Children
                            Dim zoneitem = CType(zonenode.Tag, TreeItem).ModelItem
                            'add the unselected zones to listofselected nodes
                            If Not selectedItems.Contains(zoneitem) Then
                                selectedItems.Add(zoneitem)
                            End If
                        Next
                    End If

                    'add the single selected zone to the selectedItems list of model Zone items
                Case ModelItemType.Zone
                    Dim selectedItem As ZoneItem = item
                    'add the unselected zones to listofselected nodes
                    If Not selectedItems.Contains(selectedItem) Then
                        selectedItems.Add(selectedItem)
                    End If
            End Select
        Next

        'CHANGE NODES FOR ITEMS


        For Each selectedItem In selectedItems
            'only items that are currently in the report are moved back
            If selectedItem.export Then
                ' Check if the node is present in the 'Reports Selected' treeview, even though the zone is not selected. If it is, remove the
                ' old master treeItem node and add new childNode treeItem node to the 'zones' treeview

                For Each groupitem In selectedItem.groups.Values
                    Dim groupTreeItem As TreeItem = groupitem.node
                    ' Restores a group node that was removed when its last zone left.
                    If Not selectedItem.tsd.node.Nodes.Contains(groupTreeItem) Then selectedItem.tsd.node.Nodes.Add(groupTreeItem)
                    ' One node per group, the same as Populate builds.
                    Dim nnn As New TreeItem(selectedItem.name, imgs.Images("zone"), selectedItem)
                    groupTreeItem.Nodes.Add(nnn)
                Next
                Dim rdy As TreeItem = Nothing
                For Each nn As Controls.Tree.Node In selectedItem.tsd.node2.Nodes
                    Dim n As TreeItem = nn
                    If n.ModelItem Is selectedItem Then
                        rdy = n
                        Exit For
                    End If
                Next
                selectedItem.tsd.node2.Nodes.Remove(rdy)
                ' The room use and system type stay on the item. They are overwritten if the zone
                ' is added to the report again.
                selectedItem.export = False
                If selectedItem.tsd.node2.Nodes.Count = 0 Then
                    reportModel.Nodes.Remove(selectedItem.tsd.node2)

                End If
            End If
        Next
        ' The filtered trees hold separate node copies, so they are rebuilt after each move.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If

    End Sub

    ''' <summary>
    ''' Only drops coming from the other tree are accepted. dragSource is set in the ItemDrag
    ''' handlers.
    ''' </summary>
    Private Sub tvwZones_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwZones.DragOver
        If dragSource Is Me.tvwReportZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwZones_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwZones.ItemDrag
        dragSource = Me.tvwZones
        Me.tvwZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing

    End Sub

    ''' <summary>
    ''' Zones newly added to the report take the room use and system type currently selected in the
    ''' combos. Zones already exported keep theirs.
    ''' </summary>
    Private Sub tvwReportZones_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragDrop

        'GET ALL THE SELECTED NODES
        Dim selectedItems = New List(Of ZoneItem)

        'GETTING ITEMS FROM THE NODES
        For Each node In Me.tvwZones.SelectedNodes
            'getting the model item at the node
            Dim item As ModelItem = CType(node.Tag, TreeItem).ModelItem
            'getting the type of the item
            Dim type As ModelItemType = item.Type
            'types include TSD, ZoneGroup and Zone
            Select Case type
                'Add all zones in the TSD to the ZoneItem list
                Case ModelItemType.TSD
                    'if filtered, only select filtered items
                    If txtFilter.Text = "" Then
                        Dim tsdItem As TSDItem = item
                        For Each zoneitem In tsdItem.zones.Values
                            'add the unselected zones to listofselected nodes
                            If Not selectedItems.Contains(zoneitem) Then
                                selectedItems.Add(zoneitem)
                            End If
                        Next
                    Else
                        For Each zonenode As Controls.Tree.TreeNodeAdv In node.Children
                            Dim zoneitem = CType(zonenode.Tag, TreeItem).ModelItem
                            'add the unselected zones to listofselected nodes
                            If Not selectedItems.Contains(zoneitem) Then
                                selectedItems.Add(zoneitem)
                            End If
                        Next
                    End If

                    'Add all zones in the ZoneGroup to the ZoneItem list 
                Case ModelItemType.Group
                    Dim groupItem As GroupItem = item
                    For Each zoneitem In groupItem.zones.Values
                        'add the unselected zones to listofselected nodes
                        If Not selectedItems.Contains(zoneitem) Then
                            selectedItems.Add(zoneitem)
                        End If
                    Next

                    'add the Zone in the Zone group to the ZoneItem list
                Case ModelItemType.Zone
                    Dim zoneItem As ZoneItem = item
                    'add the unselected zones to listofselected nodes
                    If Not selectedItems.Contains(zoneItem) Then
                        selectedItems.Add(zoneItem)
                    End If
            End Select
        Next

        'CHANGE NODES FOR ITEMS

        For Each selectedItem As ZoneItem In selectedItems
            'if item has aleady been selected do nothing
            If Not selectedItem.export Then
                ' Check if the node is present the 'zones' treeview, even though the zone is not selected. If it is, remove the
                ' old master treeItem node and add new childNode treeItem node to the 'Reports Selected' treeview
                For Each groupitem In selectedItem.groups.Values
                    Dim groupTreeItem As TreeItem = groupitem.node
                    For i As Integer = groupTreeItem.Nodes.Count - 1 To 0 Step -1
                        Dim zoneTreeItem As TreeItem = groupTreeItem.Nodes(i)
                        Dim zone As ZoneItem = zoneTreeItem.ModelItem
                        If zone Is selectedItem Then
                            groupTreeItem.Nodes.Remove(zoneTreeItem)
                            Exit For
                        End If
                    Next
                    If groupTreeItem.Nodes.Count = 0 Then 'Delete group tree node if this is the last zone in the zone group
                        groupTreeItem.Parent.Nodes.Remove(groupTreeItem)
                    End If
                Next

                'Create the node for the selected zone and add it to the 'Reports Selected' panel
                Dim rdy As New TreeItem(selectedItem.name, imgs.Images("zone"), selectedItem)
                selectedItem.tsd.node2.Nodes.Add(rdy)
                ' With no selection, TryCast gives Nothing and SelectedIndex is -1.
                selectedItem.systemType = TryCast(Me.cmbSystemType.SelectedItem, String)
                selectedItem.systemTypeInt = Me.cmbSystemType.SelectedIndex
                selectedItem.roomUse = TryCast(Me.cmbRoomUse.SelectedItem, String)
                selectedItem.roomUseInt = Me.cmbRoomUse.SelectedIndex
                selectedItem.export = True

                'add reports item to treeView 
                If Not reportModel.Nodes.Contains(selectedItem.tsd.node2) Then reportModel.Nodes.Add(selectedItem.tsd.node2)
            End If
        Next
        'Reset filtered view once drag is dropped
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
        Me.tvwReportZones.ExpandAll()
    End Sub

    Private Sub tvwReportZones_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvwReportZones.DragOver
        If dragSource Is Me.tvwZones Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwReportZones_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvwReportZones.ItemDrag
        dragSource = Me.tvwReportZones
        Me.tvwReportZones.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' The unfiltered models are the ones the drag handlers keep up to date, so clearing the filter
    ''' just reattaches them.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged
        If Me.txtFilter.Text = "" Then
            Me.tvwZones.Model = zonesModel
            Me.tvwReportZones.Model = reportModel
            Me.tvwReportZones.ExpandAll()
            For Each nnItem As Controls.Tree.TreeNodeAdv In Me.tvwZones.AllNodes
                If nnItem.Level = 1 Then
                    nnItem.IsExpanded = True
                End If
            Next
        Else
            filterTreeView(filterUsingString(Me.txtFilter.Text))
        End If
    End Sub
    'FIND THE NODES THAT MATCH THE GIVEN STRING
    'the string is givne in the filter text box
    'Returns a Collection of the matching ZoneItems
    Public Function filterUsingString(ByVal str As String) As Collection
        'This is the given string
        'The match ignores case
        Dim searchString As String = str
        'Right now we have the required information stored in zoneItems. 
        Dim foundZoneNodes As New Collection
        'These nodes need to be linked to their treeNodes
        For Each ns In model
            For Each zoneItem In ns.zones.Values
                'New string which contains the original string but as a regular expresion
                Dim rgx As Regex = New Regex(Regex.Escape(searchString), RegexOptions.IgnoreCase)
                'If the searchstring is included in this zoneItem then 
                If rgx.IsMatch(zoneItem.name) Then
                    foundZoneNodes.Add(zoneItem)
                End If
            Next
        Next

        Return foundZoneNodes
    End Function

    ''' <summary>
    ''' Each file gets a root node even if nothing matches. Zones sit directly under it, with no
    ''' group level, in whichever tree their export flag puts them.
    ''' </summary>
    Public Sub filterTreeView(ByVal foundZoneNodes As Collection)
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()


        For Each nss In model
            ' ImageList key lookup ignores case, so "TSDDoc" and "Zone" find the same images as
            ' "tsddoc" and "zone".
            Dim tsdNode As New TreeItem(nss.name, imgs.Images("TSDDoc"), nss)
            Dim tsdNode2 As New TreeItem(nss.name, imgs.Images("TSDDoc"), nss)
            For Each zoneItem As ZoneItem In foundZoneNodes
                Dim zoneNode As New TreeItem(zoneItem.name, imgs.Images("Zone"), zoneItem)
                If zoneItem.tsd Is nss Then
                    If zoneItem.export Then
                        tsdNode2.Nodes.Add(zoneNode)
                    Else
                        tsdNode.Nodes.Add(zoneNode)
                    End If
                End If
            Next
            filteredReportModel.Nodes.Add(tsdNode2)
            filteredZonesModel.Nodes.Add(tsdNode)
        Next
        ' A filtered model replaces the real one only when that tree has content, so an empty
        ' report tree does not show a bare file root.
        If Me.zonesModel.Nodes.Count > 0 Then
            Me.tvwZones.Model = filteredZonesModel
        End If
        If Me.reportModel.Nodes.Count > 0 Then
            Me.tvwReportZones.Model = filteredReportModel
        End If
        Me.tvwZones.ExpandAll()
        Me.tvwReportZones.ExpandAll()


    End Sub

    ''' <summary>
    ''' The selected combo values go to the zones selected in the report tree, and file nodes are
    ''' skipped. This works in the filtered view too, because its nodes share the same ZoneItem
    ''' objects.
    ''' </summary>
    Private Sub btnSet_Click(sender As Object, e As EventArgs) Handles btnSet.Click

        For Each nnItem As Controls.Tree.TreeNodeAdv In Me.tvwReportZones.SelectedNodes
            Dim treeItem = CType(nnItem.Tag, TreeItem)
            If treeItem.ModelItem.Type = ModelItemType.Zone Then
                Dim zoneItem = CType(treeItem.ModelItem, ZoneItem)
                zoneItem.systemType = TryCast(Me.cmbSystemType.SelectedItem, String)
                zoneItem.systemTypeInt = Me.cmbSystemType.SelectedIndex
                zoneItem.roomUse = TryCast(Me.cmbRoomUse.SelectedItem, String)
                zoneItem.roomUseInt = Me.cmbRoomUse.SelectedIndex
            End If
        Next
        Me.tvwReportZones.Refresh()
    End Sub

    ''' <summary>
    ''' The speed menu opens only when ceiling fans are enabled and something is selected.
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
    ''' The value goes through WindOrFanSpeed, so it sets either the wind speed or the ceiling fan
    ''' speed, depending on the current version.
    ''' </summary>
    Private Sub SetWindSpeedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetWindSpeedToolStripMenuItem.Click
        Dim setWindSV As New frmSetWindSpeed
        If setWindSV.ShowDialog() = DialogResult.OK Then
            For Each nnItem As Controls.Tree.TreeNodeAdv In Me.tvwReportZones.SelectedNodes
                If TypeOf (nnItem.Tag) Is TreeItem Then
                    CType(nnItem.Tag, TreeItem).WindOrFanSpeed = setWindSV.LastValidValue
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Index order matches the designer's items, "2017" then "2026", and the mapping used when
    ''' loading saved settings.
    ''' </summary>
    Private Sub cmbTM59Version_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTM59Version.SelectedIndexChanged
        Select Case cmbTM59Version.SelectedIndex
            Case 0
                SetVersion(Data.Enums.TM59Version.V2017)
            Case 1
                SetVersion(Data.Enums.TM59Version.V2026)
        End Select
    End Sub
End Class
