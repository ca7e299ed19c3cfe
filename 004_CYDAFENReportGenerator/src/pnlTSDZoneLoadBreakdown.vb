' Lets the user choose which zones of a building simulation go into a detailed zone load breakdown
' report, and which day and hour each zone uses. Populate opens the simulation results.
' LoadTSDData records every zone with its groups, scans each day and hour for each zone's extreme
' loads to set a default day and hour, and then reapplies any choices saved in an XML inputs file
' stored next to the results. AllZones holds the per-zone data and ZoneInclusionState records
' whether each zone is included; FilterTreeViews rebuilds both tree views from these two
' dictionaries after every load, drag or filter change. IsValid saves the choices and hands the
' selected zones on through reportGlobals.args.
Imports System.IO
Imports System.Xml.Serialization
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data
Imports CYDAFEN.ReportGenerator.Data.HelperMethods.Extensions

Public Class pnlTSDZoneLoadBreakdown

#Region "Member Variables"
    ''' <summary>
    ''' Backing models for the two tree views; Populate replaces both on every call, and
    ''' FilterTreeViews clears and refills their nodes.
    ''' </summary>
    Private ExcludedModel As Tree.TreeModel
    Private IncludedModel As Tree.TreeModel

    ''' <summary>
    ''' Keyed by zone name; the single source of per-zone data. Tree nodes wrap these same objects,
    ''' so edits made through a node land here.
    ''' </summary>
    Private AllZones As New Dictionary(Of String, ZoneItemData)()
    ''' <summary>
    ''' Holds the same keys as AllZones, because both are always added together; True means the zone
    ''' is shown in the included tree and sent to the report.
    ''' </summary>
    Private ZoneInclusionState As New Dictionary(Of String, Boolean)()

    ''' <summary>
    ''' Set by the Cancel button and polled by both scan loops in LoadTSDData, which stop at their
    ''' next check.
    ''' </summary>
    Private _cancelRequested As Boolean = False

    ''' <summary>
    ''' Results file path; getInputsFilePath derives the XML inputs file from it, and IsValid passes
    ''' it on to the report.
    ''' </summary>
    Private _filepath As String = String.Empty
    Private _tbdPath As String = String.Empty
    ''' <summary>
    ''' Holds the tree a drag started from, for the length of the drag, so that a drop back onto the
    ''' same tree can be ignored.
    ''' </summary>
    Private _dragSource As Object = Nothing

    ''' <summary>
    ''' Filled by Populate when loading fails, because Populate reports failure only by returning
    ''' False.
    ''' </summary>
    Public LastException As Exception = Nothing
#End Region

#Region "Types"
    ''' <summary>
    ''' Per-zone record. Every day and hour field starts at 1, so a zone with no peak found in the
    ''' scan keeps day 1, hour 1. Peak loads start at 0.
    ''' </summary>
    Class ZoneItemDataBase
        Public Property ZoneName As String
        Public Property ZoneGroupNames As New List(Of String)

        Public Property SelectedDay As Integer = 1
        Public Property SelectedHour As Integer = 1

        Public Property PeakHeatingDay As Integer = 1
        Public Property PeakHeatingHour As Integer = 1

        Public Property PeakCoolingDay As Integer = 1
        Public Property PeakCoolingHour As Integer = 1

        Public Property PeakCoolingLoad As Single
        Public Property PeakHeatingLoad As Single

    End Class

    Class ZoneItemData
        Inherits ZoneItemDataBase
    End Class

    ''' <summary>
    ''' Group heading node in the excluded tree; its zones are added as child nodes through Nodes.
    ''' </summary>
    Friend Class ZoneGroupItem
        Inherits Tree.Node

        Public Property Name As String
        Public Property ZoneItems As List(Of ZoneTreeItem)
    End Class

    ''' <summary>
    ''' Tree node that stores no values of its own; every property reads or writes the wrapped data
    ''' object. Editing a node therefore changes the shared ZoneItemData in AllZones, unless the
    ''' node was built around a separate copy.
    ''' </summary>
    Friend Class ZoneTreeItem
        Inherits Tree.Node

        Private ReadOnly _data As ZoneItemDataBase

        Public ReadOnly Property Data As ZoneItemDataBase
            Get
                Return _data
            End Get
        End Property

        Public Sub New(data As ZoneItemDataBase)
            _data = data
        End Sub

        Public Property ZoneName As String
            Get
                Return _data.ZoneName
            End Get
            Set(value As String)
                _data.ZoneName = value
            End Set
        End Property


        Public Property ZoneGroupNames As List(Of String)
            Get
                Return _data.ZoneGroupNames
            End Get
            Set(value As List(Of String))
                _data.ZoneGroupNames = value
            End Set
        End Property

        Public Property SelectedDay As Integer
            Get
                Return _data.SelectedDay
            End Get
            Set(value As Integer)
                _data.SelectedDay = value
            End Set
        End Property

        'Used to trigger an update in the UI Tree
        Public Property SelectedDayStr As String
            Get
                Return _data.SelectedDay.ToString
            End Get
            Set(value As String)
                ' Integer.Parse throws on text that is not a whole number, so edits to this column
                ' must be numeric.
                _data.SelectedDay = Integer.Parse(value)
            End Set
        End Property

        Public Property SelectedHourStr As String
            Get
                Return _data.SelectedHour.ToString
            End Get
            Set(value As String)
                ' Same parsing rule as SelectedDayStr: the text must be a whole number or
                ' Integer.Parse throws.
                _data.SelectedHour = Integer.Parse(value)
            End Set
        End Property

        Public Property SelectedHour As Integer
            Get
                Return _data.SelectedHour
            End Get
            Set(value As Integer)
                _data.SelectedHour = value
            End Set
        End Property

        Public Property PeakHeatingDay As Integer
            Get
                Return _data.PeakHeatingDay
            End Get
            Set(value As Integer)
                _data.PeakHeatingDay = value
            End Set
        End Property

        Public Property PeakHeatingHour As Integer
            Get
                Return _data.PeakHeatingHour
            End Get
            Set(value As Integer)
                _data.PeakHeatingHour = value
            End Set
        End Property

        Public Property PeakCoolingDay As Integer
            Get
                Return _data.PeakCoolingDay
            End Get
            Set(value As Integer)
                _data.PeakCoolingDay = value
            End Set
        End Property

        Public Property PeakCoolingHour As Integer
            Get
                Return _data.PeakCoolingHour
            End Get
            Set(value As Integer)
                _data.PeakCoolingHour = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Shape of the XML inputs file and of the Serialise/Deserialise string. Zone selections are
    ''' keyed by zone name as a (day, hour) tuple.
    ''' </summary>
    <Serializable()>
    Public Class SerializableData
        Public Property IncludedZoneNames As List(Of String)
        Public Property ZoneSelections As Dictionary(Of String, Tuple(Of Integer, Integer))
        Public Property PresimulationDays As Integer
        Public Property FullYearSimulation As Boolean

        'Used by old versions of the report configuration
        Public Property Included As List(Of ZoneItemData)
    End Class
#End Region

#Region "Constructor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Runs right after InitializeComponent, because the labels, columns and menu items it sets
        ' must already exist.
        TranslateStaticUIStrings()

        tvIncluded.AllowDrop = True
        tvExcluded.AllowDrop = True

        AddHandler textfilter.TextChanged, Sub(sender, e)
                                               ' This method is called whenever the text in textfilter changes
                                               Dim searchText As String = textfilter.Text
                                               ' Trigger the treeview to update based on the new search text
                                               FilterTreeViews(searchText)
                                           End Sub
        ' Add validation: only whole numbers from 0 to 365
        AddHandler tbPrecondDays.Validating, Sub(sender, e)
                                                 ' e.Cancel is set only when the text fails to parse
                                                 ' or falls outside 0 to 365. For example, "400" and
                                                 ' "abc" keep the focus in the box, while "0" and
                                                 ' "365" are accepted.
                                                 Dim textBox As TextBox = TryCast(sender, TextBox)
                                                 If Not textBox Is Nothing Then
                                                     Dim value As Integer
                                                     If Not Integer.TryParse(textBox.Text, value) OrElse value < 0 OrElse value > 365 Then
                                                         MessageBox.Show("Please enter a valid number of days.", "Invalid Input", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                         e.Cancel = True ' Cancel the event to prevent losing focus
                                                     End If
                                                 End If
                                             End Sub

        ' Default values; a loaded inputs file overwrites both later in LoadTSDData.
        tbPrecondDays.Text = "15"
        cbFullYear.Checked = True ' Set default value for full year simulation

    End Sub
#End Region

#Region "Data Parsing / Loading"
    ''' <summary>
    ''' Returns False instead of throwing; the caught exception is kept in LastException. AllZones
    ''' and ZoneInclusionState are not cleared here, so zones from an earlier call stay in both
    ''' dictionaries and keep their state.
    ''' </summary>
    Public Function Populate(tsdfiles As List(Of String)) As Boolean
        Try
            Dim progress As Double = -1
            Dim progressText = GetString("tsdLoadBreakdown_SetProgressLoading")
            SetProgress(progress, progressText)

            ExcludedModel = New Tree.TreeModel()
            IncludedModel = New Tree.TreeModel()
            tvIncluded.Model = IncludedModel
            tvExcluded.Model = ExcludedModel

            ' An empty list or a Nothing first entry falls back to the document already open in
            ' reportGlobals. Otherwise only the first path is loaded and any further paths are
            ' ignored.
            If tsdfiles.FirstOrDefault Is Nothing Then
                If reportGlobals.tsdDoc Is Nothing Then
                    Throw New Exception("No TSD document is available to load data from.")
                End If
                LoadTSDData(reportGlobals.tsdDoc)
            Else
                LoadTSDData(tsdfiles.FirstOrDefault)
            End If

            tvExcluded.ExpandAll()
            tvIncluded.ExpandAll()


        Catch ex As Exception
            LastException = ex
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Two passes over the results. The first records each zone name and its group names; the
    ''' second finds each zone's extreme hourly load over the simulated days. This overload sets
    ''' _filepath from reportGlobals only when the path overload has not already set it.
    ''' </summary>
    Private Function LoadTSDData(ByRef tsdDoc As TSD.TSDDocument)
        If String.IsNullOrEmpty(_filepath) Then
            _filepath = reportGlobals.FilePath
        End If

        Dim sim = tsdDoc.SimulationData
        Dim bldDat = sim.GetBuildingData()
        Dim groups = sim.GetZoneDataGroups().ToList()
        Dim zoneCount = bldDat.zoneCount
        ' A zone that belongs to several groups is counted once per group, matching the number of
        ' inner loop iterations below.
        Dim totalZoneCount As Integer = groups.Sum(Function(g) g.zoneCount)
        Dim currentZoneCount As Integer = 0

        'First identify the zones that actually exist in the simulation, and their zone groups.
        For Each group In groups
            If _cancelRequested Then Exit For

            For i As Integer = 1 To group.zoneCount
                If _cancelRequested Then Exit For

                Dim zoneName = group.GetZoneData(i).name
                ' A zone met again under another group keeps its first record and only gains the
                ' extra group name; the duplicate check stops the same group name from being
                ' stored twice.
                If Not AllZones.ContainsKey(zoneName) Then
                    Dim zoneData As New ZoneItemData()
                    zoneData.ZoneName = zoneName
                    AllZones.Add(zoneName, zoneData)
                    ZoneInclusionState.Add(zoneName, False)
                End If
                If Not AllZones.Item(zoneName).ZoneGroupNames.Contains(group.name) Then
                    AllZones.Item(zoneName).ZoneGroupNames.Add(group.name)
                End If

                currentZoneCount += 1
                'Update the progress title. We don't need to set the progress (%) here because we're not getting the loads for the zones

                Dim progress = currentZoneCount / totalZoneCount
                Dim progressText = $"loaded zone {currentZoneCount} of {totalZoneCount}"
                SetProgress(progress, progressText)
            Next
        Next

        Dim cancel = Sub()
                         btnCancel.Visible = True
                     End Sub
        ' Invoke runs the change on the button's own UI thread, so LoadTSDData can run on another
        ' thread without touching the control directly.
        btnCancel.Invoke(cancel)

        ' One progress step per zone per day. For example, days 1 to 365 with 40 zones gives 14600
        ' steps.
        Dim totalProgressSteps = (sim.lastDay - sim.firstDay + 1) * zoneCount
        Dim currentProgressStep = 0

        'Now go into each day and find the maximum values for each zone.
        For day As Integer = sim.firstDay To sim.lastDay
            If _cancelRequested Then Exit For

            For zone As Integer = 1 To zoneCount
                If _cancelRequested Then Exit For

                Dim zoneDat = bldDat.GetZoneData(zone)
                Dim zoneLoad = zoneDat.GetDailyZoneResult(day, 4)
                Dim count = zoneLoad.Length
                Dim zoneName = zoneDat.name

                ' The building zone must already have been found in the group pass. If it was not,
                ' this lookup throws and Populate returns False with the exception in
                ' LastException.
                Dim zoneData As ZoneItemData = AllZones(zoneName)

                For hour As Object = 1 To count
                    Dim hourLoad = zoneLoad(hour)

                    'Write any loads that are smaller than the current value
                    If hourLoad < zoneData.PeakCoolingLoad Then
                        zoneData.PeakCoolingLoad = hourLoad
                        zoneData.PeakCoolingDay = day
                        zoneData.PeakCoolingHour = hour
                    End If

                    'Write any loads that are larger than the current value
                    If hourLoad > zoneData.PeakHeatingLoad Then
                        zoneData.PeakHeatingLoad = hourLoad
                        zoneData.PeakHeatingDay = day
                        zoneData.PeakHeatingHour = hour
                    End If
                Next

                currentProgressStep += 1

                Dim progress = currentProgressStep / totalProgressSteps * 100
                Dim progressText = String.Format(GetString("tsdLoadBreakdown_ScannedDay"), day, sim.lastDay)
                SetProgress(progress, progressText)
            Next
        Next

        ' After a cancel, the rest of the method still runs, so the peaks found before stopping
        ' become the defaults and a saved inputs file is still applied.
        If _cancelRequested Then
            'The user has requested to cancel the scan
            Dim progress As Double = 0
            Dim progressText = GetString("tsdLoadBreakdown_ScanCancelled")
            SetProgress(progress, progressText)
        End If

        'Once the values have been scanned. set the default selected day and hour to the one which has the highest daily value
        For Each zoneData In AllZones.Values
            zoneData.SelectedDay = zoneData.PeakHeatingDay
            zoneData.SelectedHour = zoneData.PeakHeatingHour
        Next

        ' Stored so that IsValid can pass the building file path on to the report arguments.
        _tbdPath = tsdDoc.SimulationData.buildingPath
        Dim inputsFilePath = getInputsFilePath(_filepath)
        If File.Exists(inputsFilePath) Then
            ' Errors while reading the saved inputs are swallowed, so a corrupt file leaves the
            ' scanned defaults in place.
            TryCallIgnore(Function() LoadFromFile(inputsFilePath))
        End If

        'Update the treeview so the 'loaded' values are presented
        FilterTreeViews(textfilter.Text)

        'Complete the population
        Dim progressMax As Double = 100
        Dim progressTextEnd = GetString("tsdLoadBreakdown_Complete")
        SetProgress(progressMax, progressTextEnd)

    End Function

    ''' <summary>
    ''' Loads the data required for the report
    ''' </summary>
    ''' <param name="tsdPath"></param>
    Private Function LoadTSDData(tsdPath As String)
        ' Set before the scan, so the inner overload keeps this path and the inputs file is looked
        ' up beside this results file.
        _filepath = tsdPath
        ' The Using block disposes the opened document once the scan has finished, including when
        ' the scan throws.
        Using tsddoc = Data.TasDocWrappers.TSDDoc.Open(tsdPath, True)
            LoadTSDData(tsddoc.Instance)
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills AllZones with generated names in two groups, without reading any results. Names that
    ''' already exist get "Zone Group 2" added to their groups without a duplicate check.
    ''' </summary>
    Private Function SimulateLoadData() As Boolean
        For index As Integer = 0 To 10
            Dim zoneName = "hello there " & index
            If Not AllZones.ContainsKey(zoneName) Then
                Dim zoneData As New ZoneItemData()
                zoneData.ZoneName = zoneName
                zoneData.ZoneGroupNames.Add("Zone Group")
                AllZones.Add(zoneName, zoneData)
                ZoneInclusionState.Add(zoneName, False)
            End If
        Next

        For index As Integer = 0 To 10
            Dim zoneName = "Zone " & index
            If Not AllZones.ContainsKey(zoneName) Then
                Dim zoneData As New ZoneItemData()
                zoneData.ZoneName = zoneName
                zoneData.ZoneGroupNames.Add("Zone Group 2")
                AllZones.Add(zoneName, zoneData)
                ZoneInclusionState.Add(zoneName, False)
            Else
                AllZones.Item(zoneName).ZoneGroupNames.Add("Zone Group 2")
            End If

        Next

        Return True
    End Function

#End Region

#Region "User Interface"
    ''' <summary>
    ''' A value of -1 switches the bar to marquee mode. Any other value is clamped to 0–100 before
    ''' it is shown; for example, 150 is shown as 100 and -3 as 0.
    ''' </summary>
    Private Sub SetProgress(ByRef progress As Double, ByRef text As String)
        'ByRef parameters cannot be used in a lambda, so their values are copied to locals first.
        Dim progressValue As Double = progress
        Dim progressLabel As String = text

        ' Invoke moves the update onto the UI thread, so the scan loops can report progress from a
        ' worker thread.
        pb1.Invoke(Sub()
                       If progressValue = -1 Then
                           'The progress should be displayed as infinet.
                           pb1.Style = ProgressBarStyle.Marquee
                           progressText.Text = progressLabel
                       Else
                           pb1.Style = ProgressBarStyle.Continuous
                           If progressValue < 0 Then
                               progressValue = 0
                           ElseIf progressValue > 100 Then
                               progressValue = 100
                           End If

                           progressText.Text = progressLabel
                           pb1.Value = CInt(progressValue)
                       End If

                   End Sub)

    End Sub

    ''' <summary>
    ''' Returns False and shows a message when no zone is included. Otherwise it saves the current
    ''' choices to the inputs file, ignoring any save error, and then replaces reportGlobals.args
    ''' with the selected zones and their days and hours.
    ''' </summary>
    Friend Function IsValid() As Boolean
        '' Prüfen, ob mindestens eine Zone ausgewählt wurde
        Dim selectedZones = ZoneInclusionState.Where(Function(p) p.Value)
        If selectedZones.Count() = 0 Then
            MessageBox.Show(GetString("tsdLoadBreakdown_NoZonesSelected"), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim inputsFilePath = getInputsFilePath(_filepath)
        TryCallIgnore(Function() SaveToFile(inputsFilePath))

        Dim depl As New DetailedZoneLoadBreakdownReportArgs()
        ' Integer.Parse throws if the box does not hold a whole number; the Validating handler set
        ' up in the constructor is what keeps the text numeric.
        depl.PreconditioningDays = Integer.Parse(tbPrecondDays.Text)
        depl.IsFullYearSimulation = cbFullYear.Checked
        depl.FilePath = _filepath
        depl.TBDPath = _tbdPath

        ' The zones are taken from ZoneInclusionState, not from the tree, so included zones hidden
        ' by the current filter are still sent to the report.
        For Each key In selectedZones.Select(Function(p) p.Key)
            Dim zoneData = AllZones(key)
            Dim zoneDataItem As New DetailedZoneLoadBreakdownReportArgs.ZoneItem()
            zoneDataItem.ZoneName = zoneData.ZoneName
            zoneDataItem.SelectedDay = zoneData.SelectedDay
            zoneDataItem.SelectedHour = zoneData.SelectedHour
            depl.SelectedZones.Add(zoneDataItem)
        Next

        reportGlobals.args = depl

        Return True
    End Function

    ''' <summary>
    ''' Rebuilds both trees from scratch. A zone is shown when its name or any of its group names
    ''' contains the filter text, ignoring case; for example, "off" matches a zone called "Office 1"
    ''' and every zone in a group called "Offices". Included zones are listed flat, and excluded
    ''' zones appear once under each of their groups.
    ''' </summary>
    Private Sub FilterTreeViews(filter As String)
        filter = filter.ToLowerInvariant
        IncludedModel.Nodes.Clear()
        ExcludedModel.Nodes.Clear()

        ' Check if the filter is empty or just whitespace; if so, skip filtering
        If String.IsNullOrWhiteSpace(filter) Then
            ' Add all zones based on their included/excluded status
            For Each zoneName In AllZones.Keys
                Dim zoneData As ZoneItemData = AllZones(zoneName)

                If ZoneInclusionState(zoneName) Then
                    AddZoneToIncludedModel(zoneData)
                Else
                    AddZoneToExcludedModel(zoneData)
                End If
            Next
        Else
            ' Add zones that match the filter criteria and their included/excluded status
            For Each zoneName In AllZones.Keys
                Dim zoneData As ZoneItemData = AllZones(zoneName)
                If zoneData.ZoneName.ToLowerInvariant.Contains(filter) OrElse zoneData.ZoneGroupNames.Any(Function(g) g.ToLowerInvariant.Contains(filter)) Then
                    If ZoneInclusionState(zoneName) Then
                        AddZoneToIncludedModel(zoneData)
                    Else
                        AddZoneToExcludedModel(zoneData)
                    End If
                End If
            Next
        End If

        tvExcluded.ExpandAll()
        tvIncluded.ExpandAll()
    End Sub


    ''' <summary>
    ''' The node wraps the AllZones object itself, so day and hour edits made in the included tree
    ''' change the stored data directly.
    ''' </summary>
    Private Sub AddZoneToIncludedModel(zoneData As ZoneItemData)
        Dim model = New ZoneTreeItem(zoneData)
        IncludedModel.Nodes.Add(model)
    End Sub

    Private Sub AddZoneToExcludedModel(zoneData As ZoneItemData)
        ' A zone with no group names adds no node here, so it cannot be seen in the excluded tree.
        For Each group In zoneData.ZoneGroupNames
            ' Only top-level nodes are searched, so each group name gets one heading, created the
            ' first time a zone of that group is added.
            Dim item = DirectCast(ExcludedModel.Nodes.Where(Function(n) TypeOf n Is ZoneGroupItem AndAlso DirectCast(n, ZoneGroupItem).Name = group).FirstOrDefault(), ZoneGroupItem)
            If item Is Nothing Then
                item = New ZoneGroupItem()
                item.Name = group
                ExcludedModel.Nodes.Add(item)
            End If

            Dim model = New ZoneTreeItem(zoneData)
            item.Nodes.Add(model)
        Next
    End Sub

    ''' <summary>
    ''' Copies group nodes recursively. Each copied zone node gets its own new data object, so later
    ''' edits to the copy never reach AllZones. Any node of another type yields Nothing.
    ''' </summary>
    Private Function CopyNode(node As Tree.Node) As Tree.Node
        If TypeOf node Is ZoneGroupItem Then
            Dim group = DirectCast(node, ZoneGroupItem)
            Dim newGroup As New ZoneGroupItem()
            newGroup.Name = group.Name
            For Each subnode In group.Nodes
                newGroup.Nodes.Add(CopyNode(subnode))
            Next
            Return newGroup
        ElseIf TypeOf node Is ZoneTreeItem Then
            Return New ZoneTreeItem(New ZoneItemDataBase() With {
                .ZoneName = DirectCast(node, ZoneTreeItem).ZoneName,
                .ZoneGroupNames = New List(Of String)(DirectCast(node, ZoneTreeItem).ZoneGroupNames),
                .SelectedDay = DirectCast(node, ZoneTreeItem).SelectedDay,
                .SelectedHour = DirectCast(node, ZoneTreeItem).SelectedHour,
                .PeakHeatingDay = DirectCast(node, ZoneTreeItem).PeakHeatingDay,
                .PeakHeatingHour = DirectCast(node, ZoneTreeItem).PeakHeatingHour,
                .PeakCoolingDay = DirectCast(node, ZoneTreeItem).PeakCoolingDay,
                .PeakCoolingHour = DirectCast(node, ZoneTreeItem).PeakCoolingHour
            })
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Produces the same XML as SaveToFile, but as a string. Day and hour selections are written
    ''' for every zone, not only for included zones.
    ''' </summary>
    Public Function Serialise() As String
        Dim data As New SerializableData()
        data.IncludedZoneNames = ZoneInclusionState.Where(Function(p) p.Value).Select(Function(p) p.Key).ToList()
        data.ZoneSelections = New Dictionary(Of String, Tuple(Of Integer, Integer))
        For Each zoneName In AllZones.Keys
            Dim zoneData = AllZones(zoneName)
            data.ZoneSelections(zoneName) = New Tuple(Of Integer, Integer)(zoneData.SelectedDay, zoneData.SelectedHour)
        Next
        ' The box text is converted to an integer implicitly here, which throws if the text is not
        ' numeric.
        data.PresimulationDays = tbPrecondDays.Text
        data.FullYearSimulation = cbFullYear.Checked

        Dim ser As New XmlSerializer(GetType(SerializableData))

        Using writer As New StringWriter()
            ser.Serialize(writer, data)
            Return writer.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Zones named in the XML that are not in the current simulation are skipped. Zones not listed
    ''' keep their current inclusion state rather than being excluded, and the trees are refreshed
    ''' at the end.
    ''' </summary>
    Public Function Deserialise(xml As String) As Boolean
        Dim ser As New XmlSerializer(GetType(SerializableData))

        Using reader As New StringReader(xml)
            Dim data As SerializableData = CType(ser.Deserialize(reader), SerializableData)

            tbPrecondDays.Text = data.PresimulationDays.ToString()
            cbFullYear.Checked = data.FullYearSimulation

            If Not data.IncludedZoneNames Is Nothing Then
                For Each zoneName In data.IncludedZoneNames
                    If ZoneInclusionState.ContainsKey(zoneName) Then
                        ZoneInclusionState(zoneName) = True 'Move the zone to the 'included' model next time the treeview is populated
                    End If
                Next
            End If

            If Not data.ZoneSelections Is Nothing Then
                For Each sel In data.ZoneSelections
                    If AllZones.ContainsKey(sel.Key) Then
                        'When the treeview is populated next time, it will obtain the proper values from thee dictionary
                        AllZones(sel.Key).SelectedDay = sel.Value.Item1
                        AllZones(sel.Key).SelectedHour = sel.Value.Item2
                    End If
                Next
            End If
        End Using

        FilterTreeViews(textfilter.Text)
        Return True
    End Function

    ''' <summary>
    ''' Creates the "Report XMLs" folder on first save; StreamWriter overwrites any earlier file of
    ''' the same name.
    ''' </summary>
    Public Function SaveToFile(fileName As String) As Boolean
        Dim dir = Path.GetDirectoryName(fileName)
        If Not Directory.Exists(dir) Then
            Directory.CreateDirectory(dir)
        End If

        Dim ser As New XmlSerializer(GetType(SerializableData))

        Using stWriter As New StreamWriter(fileName)
            Dim data As New SerializableData()
            data.IncludedZoneNames = ZoneInclusionState.Where(Function(p) p.Value).Select(Function(p) p.Key).ToList()
            data.ZoneSelections = New Dictionary(Of String, Tuple(Of Integer, Integer))
            For Each zoneName In AllZones.Keys
                Dim zoneData = AllZones(zoneName)
                data.ZoneSelections(zoneName) = New Tuple(Of Integer, Integer)(zoneData.SelectedDay, zoneData.SelectedHour)
            Next
            data.PresimulationDays = tbPrecondDays.Text
            data.FullYearSimulation = cbFullYear.Checked

            ser.Serialize(stWriter, data)
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Returns False without changes when the file does not exist. Unlike Deserialise, zone
    ''' selections are applied only when the file also lists included zone names.
    ''' </summary>
    Public Function LoadFromFile(fileName As String) As Boolean
        If Not File.Exists(fileName) Then
            Return False
        End If

        Dim ser As New XmlSerializer(GetType(SerializableData))

        Using srReader As New StreamReader(fileName)
            Dim data As SerializableData = CType(ser.Deserialize(srReader), SerializableData)

            tbPrecondDays.Text = data.PresimulationDays.ToString()
            cbFullYear.Checked = data.FullYearSimulation

            If Not data.IncludedZoneNames Is Nothing Then
                For Each zoneName In data.IncludedZoneNames
                    If ZoneInclusionState.ContainsKey(zoneName) Then
                        ZoneInclusionState(zoneName) = True 'Move the zone to the 'included' model next time the treeview is populated
                    End If
                Next

                If Not data.ZoneSelections Is Nothing Then
                    For Each sel In data.ZoneSelections
                        If AllZones.ContainsKey(sel.Key) Then
                            'When the treeview is populated next time, it will obtain the proper values from thee dictionary
                            AllZones(sel.Key).SelectedDay = sel.Value.Item1
                            AllZones(sel.Key).SelectedHour = sel.Value.Item2
                        End If
                    Next
                End If

            ElseIf Not data.Included Is Nothing Then
                'This is needed to support inputs file saved by previous versions of this report.
                '- Move the zone to the 'included' model next time the treeview is populated
                '- Assign correct day / hour / zone group to this zone item
                For Each zone In data.Included
                    If AllZones.ContainsKey(zone.ZoneName) Then
                        ZoneInclusionState(zone.ZoneName) = True
                        AllZones(zone.ZoneName).SelectedDay = zone.SelectedDay
                        AllZones(zone.ZoneName).SelectedHour = zone.SelectedHour
                    End If
                Next
            End If

        End Using

        FilterTreeViews(textfilter.Text)
        Return True
    End Function

    ''' <summary>
    ''' Runs the function and turns any exception into a False result, so callers cannot tell a
    ''' failure from a function that returned False.
    ''' </summary>
    Public Function TryCallIgnore(action As Func(Of Boolean)) As Boolean
        Try
            Return action()
        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Builds the inputs file path beside the results file. For example, "...\Runs\Office.tsd"
    ''' gives "...\Runs\Report XMLs\Office_DetailedLoadBreakdown.xml".
    ''' </summary>
    Public Function getInputsFilePath(tsdPath As String) As String
        Dim dirPath = Path.Combine(Path.GetDirectoryName(tsdPath), "Report XMLs")
        Dim fname = Path.GetFileNameWithoutExtension(tsdPath) & "_DetailedLoadBreakdown.xml"
        Return Path.Combine(dirPath, fname)
    End Function

    Private Sub tvIncluded_MouseDown(sender As Object, e As MouseEventArgs) Handles tvIncluded.MouseDown
        ' The menu opens only when the right click lands on a node; a right click on empty space
        ' does nothing.
        If e.Button = MouseButtons.Right Then
            ' Check if the sender is a TreeView control
            Dim treeView As Tree.TreeViewAdv = TryCast(sender, Tree.TreeViewAdv)
            If treeView IsNot Nothing Then
                ' Get the node that was right-clicked
                Dim node As Tree.TreeNodeAdv = treeView.GetNodeAt(e.Location)
                If node IsNot Nothing Then
                    cms1.Show(treeView, e.Location)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the zone nodes to change: selected zone nodes, plus the zone children of any
    ''' selected group node. A zone picked both ways is changed twice, with the same result.
    ''' </summary>
    Private Sub tvIncluded_MouseDown(sender As Object, e As ToolStripItemClickedEventArgs) Handles cms1.ItemClicked
        Dim selection = tvIncluded.SelectedNodes.Cast(Of Tree.TreeNodeAdv).ToList()

        Dim selectedZones As New List(Of Tree.Node)

        For Each item In selection
            Dim zone = TryCast(item.Tag, ZoneTreeItem)
            If Not zone Is Nothing Then
                selectedZones.Add(zone)
            End If
        Next

        Dim groups = selection.Where(Function(n) TypeOf n.Tag Is ZoneGroupItem).Select(Function(n) DirectCast(n.Tag, ZoneGroupItem)).ToList()
        For Each group In groups
            Dim zones = group.Nodes.OfType(Of ZoneTreeItem)
            selectedZones.AddRange(zones)
        Next

        If e.ClickedItem Is tmSetDayHour Then
            'Use the day and hour from the first selected node as the default values
            Dim firstZone As ZoneTreeItem = TryCast(selectedZones.FirstOrDefault(), ZoneTreeItem)
            ' With no zone in the selection, the dialog opens at day 1, hour 1.
            Dim firstDay = If(firstZone?.SelectedDay, 1)
            Dim firstHour = If(firstZone?.SelectedHour, 1)

            Using inputForm = New frmSetDayHour(firstDay, firstHour)
                inputForm.StartPosition = FormStartPosition.CenterParent
                Dim result As DialogResult = inputForm.ShowDialog()

                If result = DialogResult.OK Then
                    ' Retrieve the selected day and hour
                    Dim selectedDay As Integer = inputForm.Day
                    Dim selectedHour As Integer = inputForm.Hour

                    ' The changes go through the nodes' wrapped data, so they also change AllZones
                    ' without a tree rebuild; Invalidate afterwards only repaints.
                    For Each zone In selectedZones
                        Dim zti = DirectCast(zone, ZoneTreeItem)
                        zti.SelectedDay = selectedDay
                        zti.SelectedHour = selectedHour
                    Next
                End If
            End Using

        Else
            ' Now you have a list of all selected nodes, including children of selected ZoneGroupItems
            For Each item In selectedZones
                Dim zti = DirectCast(item, ZoneTreeItem)

                ' Do something with each selected node
                If e.ClickedItem Is tmPeakCooling Then 'This way we can do it dynamically.
                    zti.SelectedDay = zti.PeakCoolingDay
                    zti.SelectedHour = zti.PeakCoolingHour
                ElseIf e.ClickedItem Is tmPeakHeating Then
                    zti.SelectedDay = zti.PeakHeatingDay
                    zti.SelectedHour = zti.PeakHeatingHour
                End If
            Next
        End If
        'Redraw UI
        tvIncluded.Invalidate()
    End Sub

#Region "Drag / Drop"
    ''' <summary>
    ''' Fires on the drop target. A drop onto the tree the drag started from returns early;
    ''' otherwise the selection is read from the other tree, so dropping on the included tree
    ''' includes the zones and dropping on the excluded tree excludes them.
    ''' </summary>
    Private Sub tvIncluded_DragDrop(sender As Object, e As DragEventArgs) Handles tvIncluded.DragDrop, tvExcluded.DragDrop
        If sender Is _dragSource Then Return
        Dim includeItems = sender Is tvIncluded
        Dim selection = If(sender Is tvIncluded, tvExcluded, tvIncluded).SelectedNodes.Cast(Of Tree.TreeNodeAdv).ToList()

        ' A HashSet, because a zone can arrive more than once, both from several group headings
        ' and as a node of its own.
        Dim zonenames As New HashSet(Of String)

        Dim groups = selection.Where(Function(n) TypeOf n.Tag Is ZoneGroupItem).Select(Function(n) DirectCast(n.Tag, ZoneGroupItem).Name).Distinct()
        For Each group In groups
            ' A dragged group heading moves every zone in AllZones that belongs to the group,
            ' including zones hidden by the current filter.
            Dim zones = AllZones.Values.Where(Function(z) z.ZoneGroupNames.Contains(group))
            For Each zone In zones
                zonenames.Add(zone.ZoneName)
            Next
        Next
        For Each item In selection.Where(Function(n) TypeOf n.Tag Is ZoneTreeItem)
            Dim zti = DirectCast(item.Tag, ZoneTreeItem)
            zonenames.Add(zti.ZoneName)
        Next
        For Each zoneName In zonenames
            ZoneInclusionState(zoneName) = includeItems
        Next

        FilterTreeViews(textfilter.Text)
    End Sub

    Private Sub tvwDrayover(dragSource As Object, e As DragEventArgs) Handles tvIncluded.DragOver, tvExcluded.DragOver
        ' Move is allowed only when the event is raised by one of the two trees; otherwise the
        ' effect stays as it came in.
        If dragSource Is tvIncluded Or dragSource Is tvExcluded Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvIncluded.ItemDrag, tvExcluded.ItemDrag
        Dim tv As Tree.TreeViewAdv = TryCast(sender, Tree.TreeViewAdv)
        If Not tv Is Nothing Then
            ' Set before the drag call and cleared after it returns, so that DragDrop can
            ' recognise a drop back onto the tree it came from.
            _dragSource = tv
            tv.DoDragDropSelectedNodes(DragDropEffects.Move)
            _dragSource = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Only raises the flag; the scan loops stop at their next check. The button is hidden again
    ''' through Invoke on its own UI thread.
    ''' </summary>
    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        _cancelRequested = True

        Dim cancel = Sub()
                         btnCancel.Visible = False
                     End Sub
        btnCancel.Invoke(cancel)
    End Sub
#End Region

    ''' <summary>
    ''' Pulls all static captions from the resource strings. cZoneName, cDay and cHour are each
    ''' assigned twice, and the later lines win, so those columns show the included and selected
    ''' texts.
    ''' </summary>
    Public Sub TranslateStaticUIStrings()
        lblRightClickForMore.Text = GetString("tsdLoadBreakdown_RightClickForMore")
        lblPreconditioningDays.Text = GetString("tsdLoadBreakdown_PreconditioningDays")
        cbFullYear.Text = GetString("tsdLoadBreakdown_FullYearSimulation")
        lblFilterZonesName.Text = GetString("tsdLoadBreakdown_FilterZonesByName")
        progressText.Text = ""
        btnCancel.Text = GetString("tsdLoadBreakdown_Cancel")
        tmSetDayHour.Text = GetString("tsdLoadBreakdown_SetDayHour")
        tmPeakHeating.Text = GetString("tsdLoadBreakdown_PeakHeating")
        tmPeakCooling.Text = GetString("tsdLoadBreakdown_PeakCooling")

        gpbxReportOptions.Text = GetString("tsdLoadBreakdown_ReportOptions")
        gpbxZoneSelection.Text = GetString("tsdLoadBreakdown_ZoneSelection")
        gpbxAvailableZones.Text = GetString("tsdLoadBreakdown_AvailableZones")
        gbpxZonesToBeUsed.Text = GetString("tsdLoadBreakdown_ZonesToBeUsed")

        cZoneName.Header = GetString("tsdLoadBreakdown_ZoneNameColumn")
        cDay.Header = GetString("tsdLoadBreakdown_DayColumn")
        cHour.Header = GetString("tsdLoadBreakdown_HourColumn")

        cZoneNameExc.Header = GetString("tsdLoadBreakdown_ZoneNameExcludedColumn")
        cZoneName.Header = GetString("tsdLoadBreakdown_ZoneNameIncludedColumn")
        cDay.Header = GetString("tsdLoadBreakdown_SelectedDayColumn")
        cHour.Header = GetString("tsdLoadBreakdown_SelectedHourColumn")

    End Sub

    ''' <summary>
    ''' Every caption and message goes through this single lookup in reportGlobals.RM, keyed by the
    ''' tsdLoadBreakdown_ names.
    ''' </summary>
    Public Function GetString(key As String) As String
        Return reportGlobals.RM.GetString(key)
    End Function
End Class
