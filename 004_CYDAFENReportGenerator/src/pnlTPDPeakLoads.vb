' Lets the user set up a TPD peak loads report. Checkboxes copy their states into an options
' object. A radio button chooses between all components and a hand-picked set of system zones,
' which the user drags between an excluded tree and an included tree and can narrow with a live
' text filter. When the handle is created, system zones are read from the TPD document on a worker
' task and the trees are built on the UI thread. Options saved earlier as XML beside that document
' are then restored, and the checkbox handlers are wired up last. IsValid records the chosen
' zones, writes the options to disk and publishes them through reportGlobals.
Imports CYDAFEN.Controls
Imports CYDAFEN.ReportGenerator.Data.ResultExtraction

Public Class pnlTPDPeakLoads

    ''' <summary>
    ''' Every checkbox handler writes to this object. It is replaced whole when saved options are
    ''' loaded, and IsValid hands it to reportGlobals.optionsObject.
    ''' </summary>
    Private opts As rptTPDPeakLoadOptions

    Sub New()

        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Call SetInitialState()

        ' Loading waits for the handle because LoadData and RefreshUIFromReportObject marshal
        ' their work through tvExcluded.Invoke, which needs a window handle.
        AddHandler Me.HandleCreated, AddressOf InitLoadData
    End Sub

    ''' <summary>
    ''' Runs at the end of InitLoadData. Until then checkbox changes do not reach opts, so
    ''' SetInitialState and RefreshUIFromReportObject call the handlers directly.
    ''' </summary>
    Private Sub SetupEventHandlers()
        AddHandler rbAllComps.CheckedChanged, AddressOf rbAllComps_CheckedChanged
        AddHandler cbCompCooling.CheckedChanged, AddressOf cbCompCooling_CheckedChanged
        AddHandler cbCompHeating.CheckedChanged, AddressOf cbCompHeating_CheckedChanged
        AddHandler cbAirsideComps.CheckedChanged, AddressOf cbAirsideComps_CheckedChanged
        AddHandler cbAirsideDiagrams.CheckedChanged, AddressOf cbAirsideDiagrams_CheckedChanged
        AddHandler cbStoreyNames.CheckedChanged, AddressOf cbStoreyNames_CheckedChanged
    End Sub

    Private Sub pnlTPDPeakLoads_VisibleChanged(sender As Object, e As EventArgs)
        If (Not Me.Visible) Then
            MessageBox.Show("INVISIBLE")
        End If
    End Sub
    ''' <summary>
    ''' Each of these handlers copies one checkbox state into the matching opts property.
    ''' </summary>
    Private Sub cbStoreyNames_CheckedChanged(sender As Object, e As EventArgs)
        opts.StoreyNames = cbStoreyNames.Checked
    End Sub
    Private Sub cbAirsideDiagrams_CheckedChanged(sender As Object, e As EventArgs)
        opts.AirsideDiagrams = cbAirsideDiagrams.Checked
    End Sub
    Private Sub cbAirsideComps_CheckedChanged(sender As Object, e As EventArgs)
        opts.AirsideComponents = cbAirsideComps.Checked
    End Sub
    Private Sub cbCompHeating_CheckedChanged(sender As Object, e As EventArgs)
        opts.ZoneComponentHeating = cbCompHeating.Checked
    End Sub
    Private Sub cbCompCooling_CheckedChanged(sender As Object, e As EventArgs)
        opts.ZoneComponentCooling = cbCompCooling.Checked
    End Sub
    Private Sub SetInitialState()

        ' Sets the initial settings (enabled states, checked states, etc)
        cbAirsideComps.Enabled = True
        cbAirsideDiagrams.Enabled = True
        cbCompCooling.Enabled = True
        cbCompHeating.Enabled = True
        ' The options start as the boxes the designer checks; the handlers follow later changes.
        cbCompCooling_CheckedChanged(Nothing, Nothing) : cbCompHeating_CheckedChanged(Nothing, Nothing) : cbAirsideComps_CheckedChanged(Nothing, Nothing)
        cbAirsideDiagrams_CheckedChanged(Nothing, Nothing) : cbStoreyNames_CheckedChanged(Nothing, Nothing)
        rbAllComps.Checked = True    ' check the first radiobutton to trigger the event handler
        ' The handler is not wired yet, so setting Checked above does not run it; the direct call
        ' syncs the tree controls and opts.AllComponents.
        rbAllComps_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' With All selected, bValue is False: the filter box and both trees are disabled and the tree
    ''' layout is hidden. With the other choice they are enabled and shown.
    ''' </summary>
    Private Sub rbAllComps_CheckedChanged(value1, value2)

        ' Show, or hide the treeviews, depending on which radiobutton is selected.
        Dim bValue As Boolean = Not rbAllComps.Checked
        tbFilter.Enabled = bValue
        tvExcluded.Enabled = bValue
        tvIncluded.Enabled = bValue

        ' Set the opts.AllcComponents value accordingly.
        opts.AllComponents = rbAllComps.Checked
        tlpTreeViews.Visible = bValue
    End Sub

    Private ReadOnly Property ReportXMLDirectory As String
        Get
            ' Options live in a "Report XMLs" folder next to the TPD file.
            Return IO.Path.Combine(IO.Path.GetDirectoryName(reportGlobals.tpdDoc.GetPathName), "Report XMLs")
        End Get
    End Property

    Private ReadOnly Property ReportXMLPath As String
        Get
            ' For a document at C:\Work\Plant.tpd the file is C:\Work\Report
            ' XMLs\Plant-TPDPeakLoads.xml.
            Dim tpdFileName As String = IO.Path.GetFileNameWithoutExtension(reportGlobals.tpdDoc.GetPathName)
            Dim s As String = $"{tpdFileName}-TPDPeakLoads.xml"
            Return IO.Path.Combine(ReportXMLDirectory, s)
        End Get
    End Property
    ''' <summary>
    ''' Returns True only when the file exists and deserializes. Any failure, such as unreadable
    ''' XML, is swallowed: opts is left unchanged, False is returned, and a message appears only
    ''' under a debugger.
    ''' </summary>
    Private Function TryLoadPersistedOptionsIfTheyExist() As Boolean
        Try
            If (IO.File.Exists(ReportXMLPath)) Then
                opts = LoadReportOptions(ReportXMLPath)
                Return True
            End If
        Catch ex As Exception
            If (Debugger.IsAttached) Then
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Debug Message")
            End If
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Creates the folder on the first save. Errors are swallowed the same way as when loading.
    ''' </summary>
    Private Sub TrySaveReportOptionsToDisk()
        Try
            If (Not IO.Directory.Exists(ReportXMLDirectory)) Then
                IO.Directory.CreateDirectory(ReportXMLDirectory)
            End If

            SaveReportOptions(opts, ReportXMLPath)
        Catch ex As Exception
            If (Debugger.IsAttached) Then
                MessageBox.Show(ex.Message, "Debug Message")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Set only while DoDragDropSelectedNodes runs. That call blocks until the drop ends, so
    ''' DragOver and DragDrop can see which tree started the drag; for drags from outside both trees
    ''' it is Nothing.
    ''' </summary>
    Dim dragSource As Controls.Tree.TreeViewAdv
    Private Sub tvwExcludedOnDrag(sender As Object, e As ItemDragEventArgs) Handles tvExcluded.ItemDrag, tvIncluded.ItemDrag

        dragSource = DirectCast(sender, Controls.Tree.TreeViewAdv)
        dragSource.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    Private Sub tv_DragOver(sender As Object, e As DragEventArgs) Handles tvExcluded.DragOver, tvIncluded.DragOver
        ' Only drags that started in one of the two trees get a Move effect.
        If (dragSource Is tvExcluded) OrElse (dragSource Is tvIncluded) Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvIncludedDrop(sender As Object, e As EventArgs) Handles tvExcluded.DragDrop, tvIncluded.DragDrop

        If (dragSource Is tvExcluded) Or (dragSource Is tvIncluded) Then
            Dim selectedNodes As ObjectModel.ReadOnlyCollection(Of Controls.Tree.TreeNodeAdv) = dragSource.SelectedNodes
            ' Nodes dragged from the included tree go to the excluded model and the other way
            ' round, whichever tree receives the drop.
            Dim destinationModel As Controls.Tree.TreeModel = IIf(dragSource Is tvIncluded, _excludedModel, _includedModel)

            ' Selected zone nodes are added to the destination model one by one.
            Dim selectedZones = selectedNodes.Where(Function(n) TypeOf n.Tag Is SystemZoneNode).ToList
            While (selectedZones.Count > 0)
                Dim n As Controls.Tree.TreeNodeAdv = selectedZones.First
                destinationModel.Nodes.Add(DirectCast(selectedZones.First.Tag, Controls.Tree.Node))
                selectedZones.RemoveAt(0)
            End While

            selectedNodes = dragSource.SelectedNodes
            Dim selectedComps = selectedNodes.Where(Function(n) TypeOf n.Tag Is ZoneComponentNode).ToList
            While (selectedComps.Count > 0)
                Dim n As Controls.Tree.TreeNodeAdv = selectedComps.First
                ' For a selected component node, the node in its parent's Tag is added instead, so
                ' the zone that owns the component is what moves.
                destinationModel.Nodes.Add(DirectCast(selectedComps.First.Parent.Tag, Controls.Tree.Node))
                selectedComps.RemoveAt(0)
            End While
        End If
    End Sub

    Private Sub tvLiveSearchTextChanged(sender As Object, e As EventArgs) Handles tbFilter.TextChanged

        ' The same filter text is applied to both trees, each with its own list of hidden nodes.
        ApplyNodeFilter(_excludedModel, _hiddenExcludedNodes, tbFilter.Text)
        ApplyNodeFilter(_includedModel, _hiddenIncludedNodes, tbFilter.Text)
    End Sub

    ''' <summary>
    ''' Hides top-level nodes that don't match and brings back hidden ones that now match. For
    ''' example, with "AHU-1" and "FCU-2" visible and filter "ahu", FCU-2 moves to the hidden list.
    ''' Clearing the filter matches every node, because every text contains the empty string, so
    ''' FCU-2 is appended back at the end of the model.
    ''' </summary>
    Private Sub ApplyNodeFilter(_model As Controls.Tree.TreeModel, _hiddenExcluded As List(Of Controls.Tree.Node), filterText As String)

        ' Merge the hidden nodes with the model's unhidden nodes.
        Dim allNodes As IEnumerable(Of Controls.Tree.Node) = MergeNodesLists(_model, _hiddenExcluded)

        ' The recursion also returns matching descendants, but only top-level nodes sit in the
        ' model or the hidden list, so only those change place.
        Dim matchedNodes As List(Of Controls.Tree.Node) = FindMatchingNodes(allNodes, filterText)

        ' Add to the _model any nodes that match the search  but are currently hidden.
        For Each i As Controls.Tree.Node In matchedNodes
            If _hiddenExcluded.Contains(i) Then
                _model.Nodes.Add(i)
                _hiddenExcluded.Remove(i)
            End If
        Next

        ' At this point, _model (excludedNodes treeview.model) contains ALL the nodes that match the searchText.
        ' We now want to remove from _model any (unhidden) nodes that do not match.

        ' First get a list of nodes in _model, that do not match the search string.
        Dim nodesToRemove As New List(Of Controls.Tree.Node)
        ' Non-matches are collected first because removing from _model.Nodes while looping over it
        ' would break the enumeration.
        For Each i As Controls.Tree.Node In _model.Nodes
            If Not matchedNodes.Contains(i) Then
                nodesToRemove.Add(i)
            End If
        Next

        For Each i As Controls.Tree.Node In nodesToRemove
            _model.Nodes.Remove(i)
            _hiddenExcluded.Add(i)
        Next

        Me.tvExcluded.Refresh()
    End Sub

    Private Function MergeNodesLists(_model As Controls.Tree.TreeModel, _hidden As List(Of Controls.Tree.Node)) As List(Of Controls.Tree.Node)
        Dim result As New List(Of Controls.Tree.Node)
        ' Merge the hidden nodes with the model's unhidden nodes.
        For Each n As Controls.Tree.Node In _model.Nodes
            result.Add(n)
        Next
        result.AddRange(_hidden)
        Return result
    End Function
    ''' <summary>
    ''' A node counts as matching when its own text or any descendant's text contains the search, so
    ''' a parent stays visible for a matching child.
    ''' </summary>
    Private Function FindMatchingNodes(ByRef nodes As IEnumerable(Of Controls.Tree.Node), search As String) As List(Of Controls.Tree.Node)

        ' Searches the nodes collection for all nodes whose text property contains the search string.
        Dim result As New List(Of Controls.Tree.Node)
        For Each n As Controls.Tree.Node In nodes
            If (NodeMatchesText(n, search.ToLower)) Then
                result.Add(n)
            End If

            ' Now search thru the childNodes.
            result.AddRange(FindMatchingNodes(n.Nodes, search))
        Next
        Return result
    End Function

    ''' <summary>
    ''' A case-insensitive substring test; the caller passes lowercase text. Children are checked
    ''' first, depth-first, and empty text matches every node.
    ''' </summary>
    Private Function NodeMatchesText(node As Controls.Tree.Node, text As String) As Boolean

        If (node.Nodes.Count > 0) Then
            For Each n As Controls.Tree.Node In node.Nodes
                If NodeMatchesText(n, text) Then
                    Return True
                End If
            Next
        End If
        Return node.Text.ToLower.Contains(text)
    End Function

    ''' <summary>
    ''' Top-level nodes that the filter removed from each model; they still count as part of that
    ''' tree.
    ''' </summary>
    Private _hiddenExcludedNodes As New List(Of Controls.Tree.Node)
    Private _hiddenIncludedNodes As New List(Of Controls.Tree.Node)
    Private _excludedModel As Controls.Tree.TreeModel
    Private _includedModel As Controls.Tree.TreeModel

    ''' <summary>
    ''' Always returns True. In selected mode it merges visible and filter-hidden included nodes, so
    ''' an active filter never drops a chosen zone. Each zone is keyed by the name of
    ''' GetZoneLoad(1), the same key RefreshUIFromReportObject matches on.
    ''' </summary>
    Friend Function IsValid() As Boolean

        If Not rbAllComps.Checked Then

            opts.IncludedSystemZones = New List(Of String)

            ' Add the SystemZone nodes to the includedSystemZones list.
            For Each n As SystemZoneNode In MergeNodesLists(_includedModel, _hiddenIncludedNodes).Where(Function(node) TypeOf node Is SystemZoneNode)
                opts.IncludedSystemZones.Add(n._systemZone.GetZoneLoad(1).Name)
            Next
        Else
            ' Nothing means all zones; the saved file gives it back as an empty list, so
            ' RefreshUIFromReportObject reads AllComponents for the All radio button.
            opts.IncludedSystemZones = Nothing
        End If

        TrySaveReportOptionsToDisk()
        reportGlobals.optionsObject = opts
        Return True
    End Function

    ''' <summary>
    ''' Called on a worker task by InitLoadData. The zones are read there, while building the nodes
    ''' and assigning the models happen inside Invoke on the UI thread. Each call makes fresh
    ''' models, and a zone whose SystemZoneNode constructor throws is skipped. Without a document it
    ''' returns False and leaves the models unchanged.
    ''' </summary>
    Friend Function LoadData() As Boolean

        If (reportGlobals.tpdDoc Is Nothing) Then
            ' Not loaded? Just exit; cannot continue.
            Return False
        End If

        Dim tpdZones As List(Of CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone) = TPDPeakLoads.GetSystemZones(reportGlobals.tpdDoc)

        _excludedModel = New Controls.Tree.TreeModel
        _includedModel = New Controls.Tree.TreeModel

        tvExcluded.Invoke(Sub()

                              For Each z As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone In tpdZones

                                  Try
                                      _excludedModel.Nodes.Add(New SystemZoneNode(z))

                                  Catch ex As Exception
                                      If (Debugger.IsAttached) Then
                                          MessageBox.Show("SystemZone has no TSD data.", "DEBUG")
                                      End If
                                  End Try

                              Next

                              tvExcluded.Model = _excludedModel
                              tvIncluded.Model = _includedModel
                          End Sub)

    End Function

    ''' <summary>
    ''' StreamWriter replaces any existing file at the path.
    ''' </summary>
    Private Sub SaveReportOptions(o As rptTPDPeakLoadOptions, path As String)
        Dim x As New Xml.Serialization.XmlSerializer(GetType(rptTPDPeakLoadOptions))
        Using writer As New IO.StreamWriter(path)
            x.Serialize(writer, o)
        End Using

    End Sub

    ''' <summary>
    ''' The reader is closed in Finally even when Deserialize throws; the exception then reaches
    ''' TryLoadPersistedOptionsIfTheyExist.
    ''' </summary>
    Private Function LoadReportOptions(path As String) As rptTPDPeakLoadOptions
        Dim x As New Xml.Serialization.XmlSerializer(GetType(rptTPDPeakLoadOptions))
        Dim reader As New IO.StreamReader(path)
        Try
            Dim o As rptTPDPeakLoadOptions = x.Deserialize(reader)
            Return o
        Finally
            reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Runs on the UI thread after LoadData, when every zone still sits in the excluded model. Each
    ''' saved name adds the first excluded zone node with a matching zone-load name to the included
    ''' model; names with no match are ignored.
    ''' </summary>
    Private Sub RefreshUIFromReportObject()

        ' Set opts controls to match this report Obect properties.
        tbFilter.Text = ""   ' causes TextChanged event firing which will re-populate the treenodes (assuming their datasource has been set)

        cbAirsideDiagrams.Checked = opts.AirsideDiagrams
        cbCompCooling.Checked = opts.ZoneComponentCooling
        cbCompHeating.Checked = opts.ZoneComponentHeating
        cbStoreyNames.Checked = opts.StoreyNames
        cbAirsideComps.Checked = opts.AirsideComponents

        ' A missing zone list or AllComponents both select the All button.
        If (opts.IncludedSystemZones Is Nothing OrElse opts.AllComponents) Then
            rbAllComps.Checked = True
        Else

            rbSelectedComps.Checked = True
            For Each s As String In opts.IncludedSystemZones

                Dim thisNode As SystemZoneNode = _excludedModel.Nodes.OfType(Of SystemZoneNode).Where(Function(x) s = x._systemZone.GetZoneLoad(1).Name).FirstOrDefault
                If (thisNode IsNot Nothing) Then
                    _includedModel.Nodes.Add(thisNode)
                End If
            Next
        End If

        ' Called directly because the handlers are wired only after this method returns in
        ' InitLoadData.
        rbAllComps_CheckedChanged(Nothing, Nothing)

        tvIncluded.Invalidate()
        tvExcluded.Invalidate()
    End Sub

    ''' <summary>
    ''' Runs two background tasks in order: the first builds the trees, the second restores saved
    ''' options. SetupEventHandlers runs after both, once the Await has resumed on the UI context.
    ''' </summary>
    Private Async Sub InitLoadData()

        Await Task.Run(Sub() LoadData())
        Await Task.Run(Sub()
                           If (TryLoadPersistedOptionsIfTheyExist()) Then
                               ' These are run synchronously as they are UI-related and use elements from the actual TPD file.
                               tvExcluded.Invoke(Sub()
                                                     RefreshUIFromReportObject()
                                                 End Sub)
                           End If
                       End Sub)
        SetupEventHandlers()
    End Sub
End Class
