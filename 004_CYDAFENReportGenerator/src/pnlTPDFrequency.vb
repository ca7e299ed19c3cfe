' Builds the settings panel for a frequency report over hourly component results, and turns the
' user's choices into a TPDFrequencyReportOptions stored in reportGlobals.args. Populate starts an
' asynchronous schedule load and fills the component tree synchronously. Each change in tree
' selection rebuilds the result list so it holds only results that every selected component can
' supply. Picking a result pre-fills start, end and band from the combined hourly minimum and
' maximum. When the schedule loader finishes, LoadTBDDataIntoUI merges schedules into the day-type
' dropdown and then restores saved inputs from an XML file beside the model, so that restore
' always runs after both lists exist.
Imports CYDAFEN.ReportGenerator.Data.Enums
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant

''' <summary>
''' Host code reads the user's settings only through IsValid, which publishes them to
''' reportGlobals.args when every check passes.
''' </summary>
Public Class pnlTPDFrequency

#Region "Fields"
    ''' <summary>
    ''' Replaced by a new loader on each RefreshSchedules call; its Finished event drives
    ''' LoadTBDDataIntoUI, and its Schedules list also feeds the schedule editor.
    ''' </summary>
    Private ScheduleLoader As TBDDataLoader
    ''' <summary>
    ''' Kept from Populate so that SchedulesEdited can reload schedules after the editor closes.
    ''' </summary>
    Private tpdDocField As TPD.TPDDoc
    ''' <summary>
    ''' Also read by RefreshResultsBox, which checks whether exactly one TPD component was passed
    ''' in.
    ''' </summary>
    Private tpdComponentsField() As Object
    ''' <summary>
    ''' Set by rbCheckChanged from whichever grouping radio raised the event, and copied into the
    ''' report options by IsValid.
    ''' </summary>
    Private groupingOptionField As TPDFrequencyGroupingOption
    ''' <summary>
    ''' Set by CBZoneOption_SelectedIndexChanged from the chosen ConnectedZoneOptionObj.
    ''' </summary>
    Private tbdScheduleField As ConnectedZoneOption
#End Region
    ''' <summary>
    ''' Checks run in order, and the first failure shows a message and returns False.
    ''' reportGlobals.args is assigned only after every check passes, so a failed call leaves any
    ''' earlier options in place.
    ''' </summary>
    Friend Function IsValid() As Boolean
        If lbResults.SelectedIndex = -1 Then
            MsgBox("Please select a result to continue")
            Return False
        End If

        Dim _start As Double
        Dim _end As Double
        Dim _band As Double
        If Not CheckNumeric(tbStart, _start, "start") Then Return False
        If Not CheckNumeric(tbEnd, _end, "end") Then Return False
        If Not CheckNumeric(tbBand, _band, "band") Then Return False
        ' The range must be strictly increasing: start 10 with end 10 is rejected, and so is start
        ' 10 with end 5.
        If Not _end > _start Then
            MsgBox("End value must be larger than start value.")
            Return False
        End If
        If Not _band > 0 Then
            MsgBox("Band must be bigger than zero.")
            Return False
        End If

        Dim args As New TPDFrequencyReportOptions
        ' The list holds SystemsResultType values, as RefreshResultsBox adds them, so the selected
        ' item converts directly.
        args.ResultType = lbResults.SelectedItem
        ' The combo index is stored as the enum value. This matches because New adds one item per
        ' enum value in the order Enum.GetValues returns them, so it holds while those values run
        ' from zero without gaps.
        args.FrequencyType = cbFrequencyType.SelectedIndex
        args.ComparisonType = cbComparison.SelectedIndex
        args.StartValue = _start
        args.EndValue = _end
        args.Band = _band
        args.GroupingOption = groupingOptionField
        args.OutputPeakData = ckbxOutputPeakData.Checked
        Dim _startDay As Integer
        Dim _endDay As Integer
        If Not Int32.TryParse(tbStartDay.Text, _startDay) Then
            MessageBox.Show("Please ensure the start day value is numeric")
            Return False
        End If
        If Not Int32.TryParse(tbEndDay.Text, _endDay) Then
            MessageBox.Show("Please ensure the end day value is numeric")
            Return False
        End If
        args.StartDay = _startDay
        args.EndDay = _endDay
        args.TBDScheduleOption = tbdScheduleField
        ' Schedule type follows the radio buttons. Day-type schedules are copied only for the TBD
        ' option, keyed by day type with the schedule's name as the value.
        args.ScheduleType = IIf(rbTBDSchedules.Checked, TPDFrequencyScheduleOption.TBD, TPDFrequencyScheduleOption.ConnectedZone)
        If args.ScheduleType = TPDFrequencyScheduleOption.TBD Then
            For Each schedNd As DTScheduleNode In DayTypeModel.Nodes
                args.Schedules.Add(schedNd.DayType, schedNd.Schedule.Name)
            Next
        End If
        '' scan through and get all the selected components
        For Each Node As SelectableNode In ComponentModel.GetAllNodes()
            ' The node is held as Object so that .component binds late. Group nodes are skipped;
            ' every other node goes into Components, and selected ones also go into
            ' SelectedComponents.
            Dim nd As Object = Node
            If TypeOf nd IsNot GroupNode Then
                If Node.Selected Then args.SelectedComponents.Add(nd.component)
                args.Components.Add(nd.component)
            End If
        Next

        reportGlobals.args = args

        Return True

    End Function

    ''' <summary>
    ''' The parsed value comes back through the ByRef field, which TryParse sets to zero on failure.
    ''' Parsing follows the current culture's number format.
    ''' </summary>
    Private Function CheckNumeric(ByVal tb As TextBox, ByRef field As Double, ByVal fieldName As String)
        If Not Double.TryParse(tb.Text, field) Then
            MessageBox.Show($"Please ensure the {fieldName} value is numeric")
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Called at the end of New, after the combos are filled, so index 0 exists. Checking rbNoGroup
    ''' raises its CheckedChanged event, which sets the grouping field and description.
    ''' </summary>
    Private Sub SetDefaults()
        '' set dropdown defaults
        cbFrequencyType.SelectedIndex = 0
        cbComparison.SelectedIndex = 0
        rbNoGroup.Checked = True
    End Sub

    ''' <summary>
    ''' Each tree model is assigned before anything reads the ComponentModel or DayTypeModel
    ''' properties, because those properties simply cast the tree's Model.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        '' Add the tree model
        tvComponents.Model = New SysComponentModel()

        '' When the selected components in the treeview change, we will need to change the available results
        AddHandler ComponentModel.SelectionChanged, AddressOf RefreshResultsBox

        ' Day-type nodes stay empty until the first finished schedule load adds them in
        ' LoadTBDDataIntoUI.
        tvDayTypes.Model = New DayTypeModel

        AddHandler lbResults.SelectedIndexChanged, AddressOf OnSelectedResultsChanged

        ' One option object is added per FirstDayOfWeek value. Selecting index 0 raises
        ' CBZoneOption_SelectedIndexChanged, which initialises tbdScheduleField. LoadInputsFromXML
        ' later selects by the saved option's integer value, relying on this same order.
        For Each item In System.Enum.GetValues(GetType(FirstDayOfWeek))
            cbZoneOption.Items.Add(New ConnectedZoneOptionObj(item))
        Next
        cbZoneOption.SelectedIndex = 0

        ' Every report type needs a label here; an enum value without a case throws when the panel
        ' is constructed.
        For Each item In System.Enum.GetValues(GetType(TPDFrequencyReportType))
            Select Case item
                Case TPDFrequencyReportType.FrequencyHours
                    cbFrequencyType.Items.Add("Frequency (Hours)")
                Case TPDFrequencyReportType.CumulativeFrequencyHours
                    cbFrequencyType.Items.Add("Cumulative Frequency (Hours)")
                Case Else
                    Throw New NotImplementedException
            End Select
        Next

        ' The labels state where a value that lands exactly on a band boundary is counted under
        ' each comparison.
        For Each item In System.Enum.GetValues(GetType(TPDComparisonType))
            Dim value As String
            Select Case item
                Case TPDComparisonType.GreaterThan
                    value = "Greater Than (Equal values go in lower band)"
                Case TPDComparisonType.GreaterThanEqualTo
                    value = "Greater Than or Equal To (Equal values go in higher band)"
                Case Else
                    Throw New NotImplementedException
            End Select

            cbComparison.Items.Add(value)
        Next

        SetDefaults()
    End Sub

    ''' <summary>
    ''' The cast is valid because New assigns a SysComponentModel to tvComponents.Model.
    ''' </summary>
    Private ReadOnly Property ComponentModel As SysComponentModel
        Get
            Return tvComponents.Model
        End Get
    End Property

    Private ReadOnly Property DayTypeModel As DayTypeModel
        Get
            Return tvDayTypes.Model
        End Get
    End Property

#Region "Load"
    ''' <summary>
    ''' The schedule load only starts here and finishes later on the loader's Finished event, while
    ''' the component tree and result list are built before this returns. The explicit
    ''' rbCheckChanged call sets the grouping field and description even when rbNoGroup is already
    ''' checked and so raises no event. The function always returns True.
    ''' </summary>
    Public Function Populate(ByVal tpdDoc As TPD.TPDDoc, ByVal tpdComponents As Object()) As Boolean
        Me.tpdDocField = tpdDoc
        Me.tpdComponentsField = tpdComponents

        '' load tbd data
        RefreshSchedules(tpdDoc, tpdComponents)

        '' load form data
        RefreshComponentsAndResultsBox(tpdDoc, tpdComponents)

        '' set defaults
        rbCheckChanged(rbNoGroup, Nothing)
        Return True
    End Function

    ''' <summary>
    ''' Runs each time a result is picked and overwrites the start, end and band boxes with values
    ''' derived from the data.
    ''' </summary>
    Private Sub OnSelectedResultsChanged(sender As Object, e As EventArgs)
        If lbResults.SelectedIndex = -1 Then Return
        Dim result As CYDAFEN.ReportGenerator.Data.Enums.SystemsResultType = lbResults.SelectedItem

        '' get the combined max/min of every selected component
        Dim min As Double = Double.MaxValue
        ' min starts at Double.MaxValue and max at Double.MinValue, so the first data value
        ' replaces both.
        Dim max As Double = Double.MinValue

        ' Only selected nodes count. The TryCast below skips nodes that are not ComponentNode,
        ' such as group nodes.
        For Each iNode As CYDAFEN.Controls.Tree.Node In ComponentModel.GetAllNodes().Where(Function(x As SelectableNode) x.Selected)
            Dim node = TryCast(iNode, ComponentNode)
            If node Is Nothing Then Continue For

            Dim values() As Double
            If TypeOf node.Component Is SystemComponent Then
                ' Values are hourly and combined with a sum. A Nothing array from a system
                ' component adds nothing to the range.
                values = DirectCast(node.Component, SystemComponent).GetResultsData(result, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum)
                If values IsNot Nothing Then
                    For i As Integer = 0 To values.Length - 1
                        If values(i) < min Then min = values(i)
                        If values(i) > max Then max = values(i)
                    Next
                End If
            ElseIf TypeOf node.Component Is PlantComponent Then
                values = DirectCast(node.Component, PlantComponent).GetResultsData(result, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum)
                For i As Integer = 0 To values.Length - 1
                    If values(i) < min Then min = values(i)
                    If values(i) > max Then max = values(i)
                Next
            Else
                ' A selected component that is neither a system nor a plant component throws.
                Throw New NotImplementedException
            End If
        Next

        ' A flat series is widened so that the band is not zero. For example, if every hour reads
        ' 20, the range becomes 15 to 25 and the band becomes 1.
        If min = max Then
            min -= 5
            max += 5
        End If

        '' populate the ui
        Dim diff As Double = max - min
        ' Wide ranges round to whole numbers and narrow ones to two decimals. For example, min
        ' 0.12 and max 0.95 give diff 0.83, so digits is 2, and the band (0.083) rounds to 0.08.
        ' Math.Round uses banker's rounding by default.
        Dim digits As Integer = IIf(diff > 1, 0, 2)
        tbStart.Text = Math.Round(min, digits)
        tbEnd.Text = Math.Round(max, digits)
        tbBand.Text = Math.Round((max - min) / 10, digits)

    End Sub

    ''' <summary>
    ''' Handler for ScheduleLoader.Finished, and it does nothing if the loader reports any error. It
    ''' merges schedules into the dropdown by name, creates day-type nodes on the first load only,
    ''' and then restores saved inputs.
    ''' </summary>
    Private Sub LoadTBDDataIntoUI()
        If ScheduleLoader.LastError <> ScheduleLoaderError.None Then
            Return
        End If

        '' load tbd data
        If nodeSchedule.DropDownItems.Count = 0 Then
            '' add default value
            nodeSchedule.DropDownItems.Add(TBDSchedule.IgnoreSchedule)
        End If


        '' first update the changing schedules in the dropdown (Schedules arent themselves nodes)
        For Each sched As TBDSchedule In ScheduleLoader.Schedules
            Dim nd = sched

            ' Dropdown entries are matched to loaded schedules by name, not by reference.
            Dim res = nodeSchedule.DropDownItems.Where(Function(x) DirectCast(x, TBDSchedule).Name = nd.Name)

            If res.Count = 0 Then
                nodeSchedule.DropDownItems.Add(nd)
            Else
                ' The existing entry is updated in place, so day-type nodes that already point at
                ' that object pick up the new values without being reassigned.
                res.First.UpdateValues(nd)
            End If
        Next

        '' now figure out if any schedules have disappeared from the schedules list
        Dim schedulesThatArentThere As New List(Of TBDSchedule)
        For Each item In nodeSchedule.DropDownItems
            Dim nd = CType(item, TBDSchedule)
            ' Entries whose name contains "<" are never treated as missing, so they stay in the
            ' dropdown across reloads.
            If nd.Name.Contains("<") = False AndAlso ScheduleLoader.Schedules.Where(Function(x) x.Name = nd.Name).Count = 0 Then
                schedulesThatArentThere.Add(nd)
            End If
        Next

        '' if the above loop found any missing schedules, go through all the nodes and remove that pointer
        '' then remove the schedule from the list
        While schedulesThatArentThere.Count > 0
            ' The list is drained from the front. Each missing schedule is removed from the
            ' dropdown, and any day-type node pointing at that exact object is reset to
            ' IgnoreSchedule, so no node keeps a schedule the dropdown no longer offers.
            nodeSchedule.DropDownItems.Remove(schedulesThatArentThere(0))
            For Each node As DTScheduleNode In DayTypeModel.Nodes
                If node.Schedule Is schedulesThatArentThere(0) Then
                    node.Schedule = TBDSchedule.IgnoreSchedule
                End If
            Next
            schedulesThatArentThere.RemoveAt(0)
        End While


        '' and as a last step, update all the schedules in the ui
        tvDayTypes.Invalidate()


        '' lastly, if there is no data loaded into the schedule model, load it
        If DayTypeModel.Nodes.Count = 0 Then
            ' Nodes are created only when the model is empty, so later reloads keep the existing
            ' nodes and the schedules chosen on them.
            For Each dt In ScheduleLoader.DayTypes
                DayTypeModel.Nodes.Add(New DTScheduleNode(dt))
            Next
        End If

        ' Runs last because restoring a saved result and saved schedules matches them against the
        ' filled result list and schedule dropdown.
        LoadInputsFromXML()


    End Sub

    ''' <summary>
    ''' Called on selection changes, after select all or none, and when the tree is first built.
    ''' Control updates go through Invoke. First it collects the union of results for which any
    ''' selected component returns hourly data; then it drops any result that some selected
    ''' non-group component lacks or returns Nothing for. For example, if A offers Temp and Flow and
    ''' B offers only Temp, only Temp is listed.
    ''' </summary>
    Private Sub RefreshResultsBox()
        lbResults.Invoke(Sub()
                             lbResults.Items.Clear()
                         End Sub)


        ' Union step: each result is added once, in the order it is first found.
        Dim resultsAvailable As New List(Of SystemsResultType)
        For Each node As ComponentNode In ComponentModel.GetAllNodes.Where(Function(x) TypeOf x Is ComponentNode). _
                                                                           Where(Function(x As ComponentNode) x.Selected)

            For Each res In node.Component.AvailableResults()
                Dim _Test = node.Component.GetResultsData(res, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum)
                If _Test IsNot Nothing Then

                    If resultsAvailable.Contains(res) = False Then
                        resultsAvailable.Add(res)
                    End If

                End If

            Next
        Next

        '' copy that list of results into the master list
        Dim listOfResultsLoadedThisTime = New List(Of SystemsResultType)(resultsAvailable)
        ' Intersection step: each result is removed as soon as one selected non-group component
        ' lacks it or returns Nothing for it. Exit For then moves on to the next result.
        tvComponents.Invoke(Sub()

                                For Each res In resultsAvailable
                                    Dim gotData As Boolean = False

                                    '' if there are no results, return (no results)
                                    If listOfResultsLoadedThisTime.Count = 0 Then Return

                                    For Each node As ComponentNode In ComponentModel.GetAllNodes().Where(Function(x) TypeOf x Is ComponentNode)
                                        If node.Selected AndAlso TypeOf node.Component IsNot ComponentGroup Then
                                            If Not node.Component.AvailableResults.Contains(res) OrElse node.Component.GetResultsData(res, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum) Is Nothing Then
                                                listOfResultsLoadedThisTime.Remove(res)
                                                gotData = True
                                                Exit For
                                            Else
                                                If CType(node.Component, IComponent).GetResultsData(res, TPD.tpdResultsPeriod.tpdResultsPeriodHourly, TPD.tpdCombinerType.tpdCombinerTypeSum) Is Nothing Then
                                                    Dim t As New Exception("oh no")
                                                    Throw t
                                                End If
                                                If gotData = True Then Exit For
                                            End If
                                        End If
                                    Next
                                Next

                            End Sub)

        ' Results are listed in the order the union step found them.
        Me.lbResults.Invoke(Sub()
                                '' now add the results the user can choose
                                For Each res In listOfResultsLoadedThisTime
                                    Me.lbResults.Items.Add(res)
                                Next
                            End Sub)

        '' if we have one component selected, enable/disable the zone options
        Dim selectedNodes = ComponentModel.GetAllNodes().Where(Function(x As SelectableNode) x.Selected)

        ' With exactly one node selected, the connected-zone option is enabled only for zone
        ' components, system zones and zone groups. A single selected node that is not a
        ' ComponentNode returns here and skips every later step, leaving the zone options as they
        ' were.
        If selectedNodes.Count = 1 Then
            Dim selectedNode = TryCast(selectedNodes.First, ComponentNode)
            If selectedNode Is Nothing Then Return
            If TypeOf selectedNode.Component Is ZoneComponent _
                Or TypeOf selectedNode.Component Is SystemZone _
                Or TypeOf selectedNode.Component Is TBD.ZoneGroup Then
                SetEnableZoneOptions(True)
            Else
                SetEnableZoneOptions(False)
            End If
        ElseIf selectedNodes.Count > 0 Then
            '' when more than one component is selected, determine if the entire path
            '' has a zone in it. If so, enable the zone options radio button.

            '' enable this by default.
            Dim enableZones As Boolean = True

            ' With several nodes selected, zones stay enabled only if every selected component
            ' node is a SystemComponent whose GetGroup returns something. Group nodes are excluded
            ' by OfType.
            For Each node As ComponentNode In selectedNodes.OfType(Of ComponentNode)()
                If TypeOf node.Component Is SystemComponent Then
                    If CType(node.Component, SystemComponent).GetGroup IsNot Nothing Then

                    Else
                        enableZones = False
                        Exit For
                    End If
                Else
                    enableZones = False
                    Exit For
                End If

            Next

            SetEnableZoneOptions(enableZones)
        End If

        ' When exactly one TPD component was passed in and it resolves to a group holding at least
        ' one SystemZone, zones are re-enabled whatever the checks above decided. The group's
        ' components are indexed from 1.
        If selectedNodes.Count > 0 AndAlso tpdComponentsField.Count = 1 Then
            Dim tpdSystem = SystemComponent.FindComponentType(tpdComponentsField.First, False)
            If tpdSystem Is Nothing = False AndAlso TypeOf (tpdSystem) Is ComponentGroup Then
                Dim grp As ComponentGroup = tpdSystem
                For i As Integer = 1 To grp.GetComponentCount
                    If TypeOf (grp.GetComponent(i)) Is SystemZone Then
                        SetEnableZoneOptions(True)
                        Exit For
                    End If
                Next
            End If
        End If

        ' With nothing selected, both schedule options stay available.
        If selectedNodes.Count = 0 Then SetEnableZoneOptions(True)

    End Sub
    ''' <summary>
    ''' Disabling first checks the TBD radio so that a disabled connected-zone option cannot remain
    ''' selected. The TBD option is always enabled.
    ''' </summary>
    Private Sub SetEnableZoneOptions(v As Boolean)
        If v = False Then
            rbTBDSchedules.Checked = True
        End If

        rbTBDSchedules.Enabled = True
        rbConnectedZone.Enabled = v

    End Sub


    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        SetAllSelectedState(True)

    End Sub

    ''' <summary>
    ''' The no-event setters avoid a result refresh per node; a single RefreshResultsBox runs after
    ''' the loop. Any node type other than component or group throws.
    ''' </summary>
    Private Sub SetAllSelectedState(ByVal value As Boolean)
        For Each nd As CYDAFEN.Controls.Tree.Node In ComponentModel.GetAllNodes
            If TypeOf nd Is ComponentNode Then
                CType(nd, ComponentNode).ChangeSelectedStateNoEvents(value)
            ElseIf TypeOf nd Is GroupNode Then
                CType(nd, GroupNode).ChangeSelectedStateNoEvents(value)
            Else
                Throw New NotImplementedException
            End If

        Next
        tvComponents.Invalidate()

        RefreshResultsBox()
    End Sub

    Private Sub btnSelectNone_Click(sender As Object, e As EventArgs) Handles btnSelectNone.Click
        SetAllSelectedState(False)
    End Sub

    ''' <summary>
    ''' Adds to the current selection every component whose runtime type exactly matches the
    ''' highlighted node's component; nothing is deselected. The tree node's Tag holds the model
    ''' node.
    ''' </summary>
    Private Sub btnDynamicSelect_Click(sender As Object, e As EventArgs) Handles btnDynamicSelect.Click
        If tvComponents.SelectedNode Is Nothing = False Then
            Dim node As CYDAFEN.Controls.Tree.Node = tvComponents.SelectedNode.Tag
            If TypeOf node Is ComponentNode Then
                Dim cn = CType(node, ComponentNode)

                For Each nd In ComponentModel.GetAllNodes.Where(Function(x) TypeOf x Is ComponentNode).Cast(Of ComponentNode)()
                    If cn.Component.GetType() = nd.Component.GetType() Then
                        nd.Selected = True
                    End If
                Next

                tvComponents.Invalidate()
            End If
        End If
    End Sub

    Private Sub btnExpand_Click(sender As Object, e As EventArgs) Handles btnExpand.Click
        tvComponents.ExpandAll()
    End Sub

    Private Sub btnCollapseAll_Click(sender As Object, e As EventArgs) Handles btnCollapseAll.Click
        tvComponents.CollapseAll()
    End Sub

#End Region

#Region "Grouping Options"


    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles lbEndValue.Click

    End Sub

    ''' <summary>
    ''' Shared handler for all grouping radios. The sender's identity picks the grouping option and
    ''' its resource description.
    ''' </summary>
    Private Sub rbCheckChanged(sender As Object, e As EventArgs) Handles rbNoGroup.CheckedChanged, rbAverage.CheckedChanged, rbMaximum.CheckedChanged, rbMinimum.CheckedChanged, rbPerComponent.CheckedChanged
        Dim description As String = ""
        If sender Is rbPerComponent Then
            description = My.Resources.TPDFreq_PerComponentDesc
            groupingOptionField = TPDFrequencyGroupingOption.PerComponent
        ElseIf sender Is rbAverage Then
            description = My.Resources.TPDFreq_GroupingAverageDesc
            groupingOptionField = TPDFrequencyGroupingOption.Average
        ElseIf sender Is rbMaximum Then
            description = My.Resources.TPDFreq_MaximumDesc
            groupingOptionField = TPDFrequencyGroupingOption.Maximum
        ElseIf sender Is rbMinimum Then
            description = My.Resources.TPDFreq_MinimumDesc
            groupingOptionField = TPDFrequencyGroupingOption.Minimum
        ElseIf sender Is rbNoGroup Then
            description = My.Resources.TPDFreq_NoGroupDesc
            groupingOptionField = TPDFrequencyGroupingOption.NoGrouping
        End If


        lblGroupingDescription.Text = description

    End Sub

    ''' <summary>
    ''' The button stays disabled while the editor is open. The editor's FormClosing event
    ''' re-enables it and reloads schedules through SchedulesEdited. The TBD path comes from the
    ''' first TSD data entry of the energy centre in reportGlobals.tpdDoc.
    ''' </summary>
    Private Sub btnEditSchedules_Click(sender As Object, e As EventArgs) Handles btnEditSchedules.Click
        Dim frm As New frmEditSchedules

        frm.PopulateSchedules(ScheduleLoader.Schedules, reportGlobals.tpdDoc.EnergyCentre.GetTSDData(1).TBDPath)

        btnEditSchedules.Enabled = False
        AddHandler frm.FormClosing, AddressOf SchedulesEdited
        frm.Show()
    End Sub
#End Region

    ''' <summary>
    ''' Returns before any data arrives. The merge into the UI happens in LoadTBDDataIntoUI when the
    ''' new loader raises Finished.
    ''' </summary>
    Private Sub RefreshSchedules(tpdDoc As TPD.TPDDoc, tpdComponents() As Object)
        '' load tbd data
        ScheduleLoader = New TBDDataLoader(tpdDoc)

        AddHandler ScheduleLoader.Finished, AddressOf LoadTBDDataIntoUI
        ScheduleLoader.StartLoadingDataAsync()

    End Sub

    ''' <summary>
    ''' Reads reportGlobals.TPDComponents, not its parameters. Each item is tried first as a system
    ''' component, then as a plant component, and is dropped if neither applies. Systems are added
    ''' before plants, every root node is then selected, and the result list is rebuilt.
    ''' </summary>
    Private Sub RefreshComponentsAndResultsBox(tpdDoc As TPD.TPDDoc, tbdComponents() As Object)


        Dim tpdSystems As New List(Of SystemComponent)
        Dim tpdPlants As New List(Of PlantComponent)
        For Each o In reportGlobals.TPDComponents
            Dim sys As SystemComponent = Nothing
            Dim plant As PlantComponent = Nothing

            sys = getSystemComponent(o)

            If sys IsNot Nothing Then
                tpdSystems.Add(sys)
            Else
                plant = getPlantComponent(o)
                If plant IsNot Nothing Then tpdPlants.Add(plant)
            End If

        Next

        '' add all the object to the list
        For Each s In tpdSystems
            ComponentModel.AddComponentNodeAndObserveEvents(New ComponentNode(s))
        Next
        For Each s In tpdPlants
            ComponentModel.AddComponentNodeAndObserveEvents(New ComponentNode(s))
        Next


        '' mark all as selected
        For Each nd As ComponentNode In ComponentModel.Nodes
            nd.Selected = True
        Next

        '' refresh results available
        RefreshResultsBox()

    End Sub

    ''' <summary>
    ''' Any exception from the lookup becomes Nothing, which makes the caller try a plant lookup
    ''' instead.
    ''' </summary>
    Private Function getSystemComponent(ByVal element As Object) As SystemComponent
        Try
            Return SystemComponent.FindComponentType(element, False)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' As with the system lookup, a failed match yields Nothing, and the caller then leaves the
    ''' element out of the tree.
    ''' </summary>
    Private Function getPlantComponent(ByVal element As Object) As PlantComponent
        Try
            Return PlantComponent.FindComponentType(element, False)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Keeps the description label and tbdScheduleField in step with the chosen zone option.
    ''' </summary>
    Private Sub CBZoneOption_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbZoneOption.SelectedIndexChanged
        Dim selectedItem As ConnectedZoneOptionObj = CType(cbZoneOption.SelectedItem, ConnectedZoneOptionObj)
        lbConnectedZoneDesc.Text = selectedItem.GetDescription()
        tbdScheduleField = selectedItem.ZoneOption
    End Sub

    ''' <summary>
    ''' The day range, day-type tree and schedule editor follow the TBD radio, while the zone option
    ''' group follows the connected-zone radio.
    ''' </summary>
    Private Sub rbTBDSchedules_CheckedChanged(sender As Object, e As EventArgs) Handles rbTBDSchedules.CheckedChanged
        tbStartDay.Enabled = IIf(rbTBDSchedules.Checked, True, False)
        tbEndDay.Enabled = IIf(rbTBDSchedules.Checked, True, False)

        tvDayTypes.Enabled = IIf(rbTBDSchedules.Checked, True, False)
        btnEditSchedules.Enabled = IIf(rbTBDSchedules.Checked, True, False)

        gbZoneOptions.Enabled = IIf(rbConnectedZone.Checked, True, False)
    End Sub

    Private Sub tbStartDay_TextChanged(sender As Object, e As EventArgs) Handles tbStartDay.TextChanged

    End Sub

    Private Sub LoadInputsFromXML()
        ' E.g. a FilePath of C:\Models\Office.tpd gives directory C:\Models\Report XMLs and file
        ' OfficeTPDFreq.xml.
        Dim lastSlashIndex As Integer = reportGlobals.FilePath.Replace("/", "\").LastIndexOf("\")
        ' Inserting at lastSlashIndex into a string of that length appends "\Report XMLs" to the
        ' model's folder.
        Dim directoryPath As String = reportGlobals.FilePath.Replace("/", "\").Substring(0, lastSlashIndex).Insert(lastSlashIndex, "\Report XMLs")

        '' string split based on rule that the file name can have no front slashes
        Dim fileName As String = reportGlobals.FilePath.Replace("\", "/").Split("/").Last.Replace(".tpd", "TPDFreq.xml")

        ' A missing file leaves every input at its current value.
        Dim fileExists As Boolean = IO.File.Exists(directoryPath.Insert(directoryPath.Length, "\" + fileName))
        If fileExists Then
            ' The reader is closed in Finally whether or not deserialising succeeds. A file that
            ' fails to deserialise returns silently, leaving the inputs unchanged.
            Dim reader As New System.IO.StreamReader(directoryPath.Insert(directoryPath.Length, "\" + fileName))
            Dim xmlSerializer = New Xml.Serialization.XmlSerializer(GetType(TPDFrequencyReportXML))
            Dim TPDFreqXML As TPDFrequencyReportXML
            Try
                TPDFreqXML = xmlSerializer.Deserialize(reader)
            Catch ex As Exception
                Return
            Finally
                reader.Close()
            End Try

            ' This runs from the loader's Finished handler, so control updates are marshalled
            ' through Invoke.
            Me.cbComparison.Invoke(Sub()
                                       Dim resultsAvailable As New List(Of CYDAFEN.ReportGenerator.Data.Enums.SystemsResultType)
                                       For Each item In Me.lbResults.Items
                                           resultsAvailable.Add(CType(item, SystemsResultType))
                                       Next

                                       ' The saved result is selected only if it is in the current
                                       ' list. Selecting it raises OnSelectedResultsChanged, which
                                       ' fills start, end and band from the data; the saved values
                                       ' written just after then replace those.
                                       Dim matchingResults = resultsAvailable.Where(Function(x) x = TPDFreqXML.ResultType)
                                       If matchingResults.Count > 0 Then
                                           Me.lbResults.SelectedIndex = resultsAvailable.IndexOf(matchingResults.First)
                                       End If
                                       ' The saved enum values are used as combo indices, matching
                                       ' the order in which New filled the combos.
                                       Me.cbComparison.SelectedIndex = CType(TPDFreqXML.ComparisonType, Integer)
                                       Me.cbFrequencyType.SelectedIndex = CType(TPDFreqXML.FrequencyType, Integer)
                                       Me.tbStart.Text = CType(TPDFreqXML.StartValue, String)
                                       Me.tbEnd.Text = CType(TPDFreqXML.EndValue, String)
                                       Me.tbBand.Text = CType(TPDFreqXML.Band, String)
                                       Me.tbStartDay.Text = CType(TPDFreqXML.StartDay, String)
                                       Me.tbEndDay.Text = CType(TPDFreqXML.EndDay, String)
                                       Me.ckbxOutputPeakData.Checked = CType(TPDFreqXML.OutputPeakData, Boolean)
                                       Me.rbTBDSchedules.Checked = (TPDFreqXML.ScheduleType = TPDFrequencyScheduleOption.TBD)
                                       Me.rbConnectedZone.Checked = (TPDFreqXML.ScheduleType = TPDFrequencyScheduleOption.ConnectedZone)
                                       Me.cbZoneOption.SelectedIndex = CType(TPDFreqXML.TBDScheduleOption, Integer)

                                       ' Checking a grouping radio raises rbCheckChanged, which
                                       ' updates groupingOptionField and the description.
                                       Select Case TPDFreqXML.GroupingOption
                                           Case TPDFrequencyGroupingOption.NoGrouping
                                               Me.rbNoGroup.Checked = True
                                           Case TPDFrequencyGroupingOption.PerComponent
                                               Me.rbPerComponent.Checked = True
                                           Case TPDFrequencyGroupingOption.Average
                                               Me.rbAverage.Checked = True
                                           Case TPDFrequencyGroupingOption.Minimum
                                               Me.rbMinimum.Checked = True
                                           Case TPDFrequencyGroupingOption.Maximum
                                               Me.rbMaximum.Checked = True
                                       End Select

                                       For Each item In TPDFreqXML.Schedules
                                           Dim dayType = item.Key
                                           Dim schedule = item.Value
                                           ' Saved schedules are matched to day-type nodes by day
                                           ' type and to dropdown entries by name. An unknown day
                                           ' type or schedule name is skipped, and the node keeps
                                           ' its current schedule.
                                           Dim schedNd = CType(Me.DayTypeModel.Nodes.Where(Function(x) CType(x, DTScheduleNode).DayType = dayType).FirstOrDefault, DTScheduleNode)

                                           If schedNd Is Nothing = False Then
                                               Dim schedule2 = Me.nodeSchedule.DropDownItems.Where(Function(x) CType(x, TBDSchedule).Name = schedule).FirstOrDefault
                                               If schedule2 Is Nothing = False Then
                                                   schedNd.Schedule = schedule2
                                               End If
                                               Me.tvDayTypes.Invalidate()
                                           End If
                                       Next
                                       ' Called directly so that the enabled states follow the
                                       ' restored radios even when neither radio's checked state
                                       ' changed.
                                       Me.rbTBDSchedules_CheckedChanged(Me, Nothing)

                                   End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Handler for the editor's FormClosing event. Reloading through the stored document makes a
    ''' new loader whose Finished event merges the edited schedules and re-applies the saved XML
    ''' inputs.
    ''' </summary>
    Private Sub SchedulesEdited()
        btnEditSchedules.Enabled = True

        RefreshSchedules(tpdDocField, tpdComponentsField)
    End Sub
End Class
