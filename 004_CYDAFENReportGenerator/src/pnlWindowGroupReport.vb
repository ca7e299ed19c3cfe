' Lets the user pick which window groups and windows of a 3D building model go into a report,
' using two trees: available on the left and chosen on the right. Populate opens the TBD document,
' or reuses the shared one, then opens the 3D file whose path it stores. It gathers the used
' groups and windows into one T3DItem keyed by name and fills the left tree, and a saved XML
' selection beside the file can move entries to the right. Dragging between tvwWindows and
' tvwReportWindows flips each WindowItem's export flag and moves its node between the item's node
' and node2 parents. The filter box swaps both views to rebuilt filtered models, and IsValid
' passes the window dictionary on through args.
Imports CYDAFEN.Controls.Tree
Imports System.Xml.Serialization
Imports System.IO
Imports System.IO.Directory
Imports System.Text.RegularExpressions

Public Class pnlWindowGroupReport
    ''' <summary>
    ''' Populate clears this and adds exactly one T3DItem, and IsValid reads only the first entry.
    ''' </summary>
    Public model As New List(Of T3DItem)
    ''' <summary>
    ''' zonesModel backs the left tree of available windows and reportModel backs the right tree of
    ''' chosen ones; both keep their nodes while a filter is shown.
    ''' </summary>
    Private zonesModel As New TreeModel
    Private reportModel As New TreeModel

    ''' <summary>
    ''' Rebuilt from scratch on every filter pass and shown in place of the models above while the
    ''' filter box has text.
    ''' </summary>
    Dim filteredZonesModel As New TreeModel
    Dim filteredReportModel As New TreeModel

    Public Enum ModelItemType
        T3D
        Window
    End Enum

    ''' <summary>
    ''' Tree node that keeps a reference to its model item, so handlers can get from a TreeNodeAdv,
    ''' via its Tag, back to the data.
    ''' </summary>
    Public Class TreeItem
        Inherits Node

        Public ModelItem As ModelItem
        Public Sub New(name As String, img As Image, item As ModelItem)
            Text = name
            Me.Image = img
            ModelItem = item
        End Sub
    End Class

    ''' <summary>
    ''' The Type property lets callers branch on the kind of item with a Select Case instead of type
    ''' checks.
    ''' </summary>
    Public Class ModelItem

        <XmlElement("Name")> Public name As String

        Public Overridable ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.T3D
            End Get
        End Property
    End Class

    Public Class T3DItem
        Inherits ModelItem

        ''' <summary>
        ''' node is the item's parent in the left tree and node2 its parent in the right tree;
        ''' window nodes move between the Nodes collections of these two.
        ''' </summary>
        Public node As TreeItem
        Public node2 As TreeItem

        ''' <summary>
        ''' Keyed by window or group name; Populate throws on a repeated name, so each name maps to
        ''' one item.
        ''' </summary>
        Public windows As New Dictionary(Of String, WindowItem)

        Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.T3D
            End Get
        End Property
    End Class

    Public Class WindowItem
        Inherits ModelItem

        ''' <summary>
        ''' XmlIgnore keeps this out of the XML, so items read back from a saved file carry only
        ''' their name and export flag and have no parent.
        ''' </summary>
        <XmlIgnore> Public t3d As T3DItem

        ''' <summary>
        ''' True while the window sits in the right tree; both drag handlers and filterTreeView use
        ''' it to decide which side a window belongs on.
        ''' </summary>
        <XmlElement("Export")> Public export As Boolean

        <XmlIgnore> Public Overrides ReadOnly Property Type As ModelItemType
            Get
                Return ModelItemType.Window
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Fills the captions and column headers with localized strings from RM.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        lblDesc.Text = RM.GetString("pnlWindowGroupReport_lblDesc")
        grpWindows.Text = RM.GetString("pnlWindowGroupReport_grpWindows")
        grpReportWindows.Text = RM.GetString("pnlWindowGroupReport_grpReportWindows")

        tvwWindows.Columns(0).Header = RM.GetString("pnlWindowGroupReport_Window")
        tvwReportWindows.Columns(0).Header = RM.GetString("pnlWindowGroupReport_Window")

        lblFilter.Text = RM.GetString("pnlWindowGroupReport_lblFilter")
    End Sub

    ''' <summary>
    ''' Returns False after showing a message box on any failure, and True once both trees are
    ''' filled. The first entry of tbdfiles is used, or FilePath when the list is empty.
    ''' </summary>
    Function Populate(ByVal tbdfiles As List(Of String)) As Boolean
        Try
            model.Clear()
            zonesModel.Nodes.Clear()
            reportModel.Nodes.Clear()

            Dim obt3d As TAS3D.T3DDocument = Nothing
            Dim tbdDoc As TBD.TBDDocument = reportGlobals.tbdDoc
            Dim tbdFile As String = Nothing

            If tbdfiles.Count > 0 Then
                tbdFile = tbdfiles(0)
            Else tbdFile = FilePath
            End If

            ' With no shared document, a new one is created through RetryAction and opened
            ' read-only. An openReadOnly result of 0 counts as failure, so the object is released
            ' before the exception is thrown.
            If tbdDoc Is Nothing Then
                tbdDoc = Nothing
                CYDAFEN.Controls.Retry.RetryAction(Sub()
                                                    tbdDoc = New TBD.TBDDocumentClass
                                                End Sub, 5, 100)
                If tbdDoc.openReadOnly(tbdFile) = 0 Then
                    CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
                    Throw New Exception(FmtStr("TBDOpenError", tbdFile))
                End If
            End If

            Dim t3dz As New T3DItem
            Try
            ' obt3d is still Nothing here, so the 3D file is always opened from the path stored in
            ' the building. An empty path, a path that Dir cannot find, or a failed Open all give
            ' the same not-found message.
            If obt3d Is Nothing Then
                If String.IsNullOrEmpty(tbdDoc.Building.path3DFile) Then
                    Throw New Exception(RM.GetString("WindowGroupReport_T3DFileNotFound"))
                ElseIf Dir(tbdDoc.Building.path3DFile, FileAttribute.Normal) = "" Then
                    Throw New Exception(RM.GetString("WindowGroupReport_T3DFileNotFound"))
                End If
                CYDAFEN.Controls.Retry.RetryAction(Sub()
                                                    obt3d = New TAS3D.T3DDocumentClass
                                                End Sub, 5, 100)
                If obt3d.Open(tbdDoc.Building.path3DFile) = False Then
                    Throw New Exception(RM.GetString("WindowGroupReport_T3DFileNotFound"))
                End If
            End If

            ' The item is named after the TBD file alone; for example, "C:\proj\a.tbd" gives
            ' "a.tbd".
            t3dz.name = tbdFile.Replace("/", "\").Split("\").Last
            model.Add(t3dz)

            ' GetWindowGroup is indexed from 1, and the loop stops at the first index that returns
            ' Nothing.
            Dim i As Integer = 1

            While obt3d.Building.GetWindowGroup(i) IsNot Nothing
                Dim windowgroup As TAS3D.WindowGroup = obt3d.Building.GetWindowGroup(i)
                ' A used group with a new name is added and an unused one is skipped. A name
                ' already in the dictionary throws, whether that group is used or not.
                If Not t3dz.windows.ContainsKey(windowgroup.name) And windowgroup.isUsed = TAS3D.TasBoolean.TRUE Then
                    Dim windowitem As New WindowItem
                    windowitem.name = windowgroup.name
                    windowitem.t3d = t3dz
                    t3dz.windows.Add(windowgroup.name, windowitem)
                ElseIf t3dz.windows.ContainsKey(windowgroup.name) Then
                    Throw New Exception(RM.GetString("pnlWindowGroupReport_TwoWindowsSameNameError"))
                End If
                i = i + 1
            End While

            i = 1
            ' Windows go into the same dictionary as the groups, so a window that shares a name
            ' with a group also counts as a duplicate. A used window with position type
            ' W_VARIABLE_GLOBAL stops the load with the gbXML error.
            While obt3d.Building.GetWindow(i) IsNot Nothing
                Dim window As TAS3D.window = obt3d.Building.GetWindow(i)
                If Not t3dz.windows.ContainsKey(window.name) AndAlso window.isUsed = TAS3D.TasBoolean.TRUE Then
                    Dim windowitem As New WindowItem
                    windowitem.name = window.name
                    windowitem.t3d = t3dz
                    If window.positionType = TAS3D.WINDOW_TYPES.W_VARIABLE_GLOBAL Then
                        Throw New Exception(RM.GetString("WindowGroupReport_gbXMLError"))
                    End If
                    t3dz.windows.Add(windowitem.name, windowitem)
                ElseIf t3dz.windows.ContainsKey(window.name) Then
                    Throw New Exception(RM.GetString("pnlWindowGroupReport_TwoWindowsSameNameError"))
                End If
                i = i + 1
            End While

            Finally
            ' Releases only the COM objects this method opened; the shared documents t3dDoc and
            ' reportGlobals.tbdDoc are left alive.
            If obt3d IsNot Nothing AndAlso obt3d IsNot t3dDoc Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(obt3d)
            End If
            obt3d = Nothing

            If tbdDoc IsNot reportGlobals.tbdDoc Then
                CYDAFEN.Controls.FileAccess.ClearCOMObject(tbdDoc)
            End If
            tbdDoc = Nothing
            End Try


            ' An empty model is reported as an error, so the panel never shows an empty left tree.
            If t3dz.windows.Count = 0 Then
                Throw New Exception(RM.GetString("pnlWindowGroupReport_NoWindowsInModel"))
            End If

            ' Each T3DItem gets two nodes. nd holds every window in the left tree, while nd2
            ' starts empty and joins reportModel only once a window is exported.
            For Each item In model
                Dim nd As New TreeItem(item.name, imgs.Images("t3dIcon"), item)
                Dim nd2 As New TreeItem(item.name, imgs.Images("t3dIcon"), item)
                item.node = nd
                item.node2 = nd2

                zonesModel.Nodes.Add(nd)

                For Each window In item.windows.Values

                    Dim zi As New TreeItem(window.name, imgs.Images("Window"), window)
                    nd.Nodes.Add(zi)
                Next
            Next

            ' The models are set before the XML step because that step walks tvwWindows.AllNodes.
            tvwWindows.Model = zonesModel
            tvwReportWindows.Model = reportModel

            Try
                ' Worked example: "C:\proj\a.tbd" gives xmlPath "C:\proj\Report XMLs" and xmlNAme
                ' "aWGR.xml". Only a lower-case ".tbd" is replaced.
                Dim idx As Integer = tbdFile.Replace("/", "\").LastIndexOf("\")
                ' Inserting at idx, which equals the length of the substring, appends the folder
                ' name to the directory part.
                Dim xmlPath As String = tbdFile.Replace("/", "\").Substring(0, idx).Insert(idx, "\Report XMLs")

                Dim xmlNAme As String = tbdFile.Replace("\", "/").Split("/").Last.Replace(".tbd", "WGR.xml")

                ' With no saved file, every window stays in the left tree.
                If File.Exists(xmlPath.Insert(xmlPath.Length, "\" & xmlNAme)) Then
                    Dim xmlImport As WindowGroupReportXMLItem
                    Using xmlString As New StreamReader(xmlPath.Insert(xmlPath.Length, "\" & xmlNAme))
                    Dim serializer As New XmlSerializer(GetType(WindowGroupReportXMLItem))
                    xmlImport = CType(serializer.Deserialize(xmlString), WindowGroupReportXMLItem)

                    End Using

                    ' A name that repeats in the saved list makes Add throw, which lands in the
                    ' Catch below.
                    Dim windowItemDict As New Dictionary(Of String, WindowItem)

                    For Each windowItem In xmlImport.WindowReportWindowItemList
                        windowItemDict.Add(windowItem.name, windowItem)
                    Next

                    Dim windowItemsToAdd As New List(Of WindowItem)

                    ' Saved names are matched against the live tree items, and it is those items
                    ' that get marked. The Contains check keeps a window from being queued twice.
                    For Each item In tvwWindows.AllNodes
                        Dim tviModelItem As ModelItem = CType(item.Tag, TreeItem).ModelItem
                        If tviModelItem.Type = ModelItemType.Window Then
                            Dim tviWindowItem As WindowItem = CType(tviModelItem, WindowItem)

                            If windowItemDict.ContainsKey(tviWindowItem.name) And windowItemsToAdd.Contains(tviWindowItem) = False Then
                                tviWindowItem.export = True
                                windowItemsToAdd.Add(tviWindowItem)
                            End If

                        End If
                    Next

                    ' Matches are collected first and moved afterwards, so the tree is not changed
                    ' while AllNodes is being enumerated. Each move removes the child of node that
                    ' holds this exact item and adds a new node under node2.
                    For Each item In windowItemsToAdd
                        Dim tItem As TreeItem = Nothing

                        For Each child As TreeItem In item.t3d.node.Nodes
                            If child.ModelItem Is item Then
                                tItem = child
                                Exit For
                            End If
                        Next
                        item.t3d.node.Nodes.Remove(tItem)

                        Dim ti As New TreeItem(item.name, imgs.Images("Window"), item)

                        item.t3d.node2.Nodes.Add(ti)

                        item.export = True

                        If Not reportModel.Nodes.Contains(item.t3d.node2) Then
                            reportModel.Nodes.Add(item.t3d.node2)
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Any failure while reading or applying the XML gives one generic message.
                ' Populate then returns False even though the trees are already filled.
                MessageBox.Show(RM.GetString("Error_XMLT3D"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            ' Level 1 nodes are the T3D nodes; expanding them shows their windows.
            For Each item As TreeNodeAdv In tvwWindows.AllNodes
                If item.Level = 1 Then item.IsExpanded = True
            Next

            If reportModel.Nodes.Count > 0 Then tvwReportWindows.ExpandAll()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' At least one window must be in the right tree. The whole windows dictionary of the first
    ''' T3DItem is handed on, and the export flag on each entry marks which ones were chosen.
    ''' </summary>
    Function IsValid() As Boolean
        If reportModel.Nodes.Count = 0 Then
            MessageBox.Show(RM.GetString("pnlWindowGroupReport_NoWindows"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        args = New pnlWindowGroupReportArgClass With {
            .model = model.First.windows
        }

        Return True
    End Function

    ''' <summary>
    ''' Set by the ItemDrag handlers for the length of the blocking DoDragDropSelectedNodes call.
    ''' The DragOver handlers allow Move only when the drag came from the other tree.
    ''' </summary>
    Dim dragSource As TreeViewAdv

    ''' <summary>
    ''' A drop on the left tree takes back the nodes selected in the right tree. An unfiltered T3D
    ''' node brings all of its item's windows, and a filtered one brings only its visible children.
    ''' </summary>
    Private Sub tvwWindows_DragDrop(sender As Object, e As DragEventArgs) Handles tvwWindows.DragDrop
        Dim windowsList As New List(Of WindowItem)

        'get dragged items
        For Each node As TreeNodeAdv In tvwReportWindows.SelectedNodes
            Dim item As ModelItem = CType(node.Tag, TreeItem).ModelItem

            Select Case item.Type
                Case ModelItemType.T3D
                    If txtFilter.Text = "" Then
                        Dim t3dItem As T3DItem = CType(item, T3DItem)
                        For Each window In t3dItem.windows.Values
                            If Not windowsList.Contains(window) Then windowsList.Add(window)
                        Next
                    Else
                        For Each child As TreeNodeAdv In node.Children
                            Dim windowItem As WindowItem = CType(CType(child.Tag, TreeItem).ModelItem, WindowItem)
                            If Not windowsList.Contains(windowItem) Then windowsList.Add(windowItem)
                        Next

                    End If
                Case ModelItemType.Window
                    Dim windowItem As WindowItem = CType(item, WindowItem)
                    If Not windowsList.Contains(windowItem) Then windowsList.Add(windowItem)
            End Select
        Next

        ' Windows already not exported are skipped. For each of the others, a node is added under
        ' node, the matching child of node2 is found by reference and removed, and export is
        ' cleared. node2 leaves reportModel once it has no children.
        For Each windowitem In windowsList
            If windowitem.export Then
                Dim ti As New TreeItem(windowitem.name, imgs.Images("Window"), windowitem)
                windowitem.t3d.node.Nodes.Add(ti)

                Dim toRemove As TreeItem = Nothing

                For Each child As TreeItem In windowitem.t3d.node2.Nodes
                    If child.ModelItem Is windowitem Then
                        toRemove = child
                        Exit For
                    End If
                Next
                windowitem.t3d.node2.Nodes.Remove(toRemove)

                windowitem.export = False

                If windowitem.t3d.node2.Nodes.Count = 0 Then reportModel.Nodes.Remove(windowitem.t3d.node2)
            End If
        Next

        ' The filtered models are separate copies that the moves above do not touch, so they are
        ' rebuilt from the new export flags.
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    Private Sub tvwWindows_DragOver(sender As Object, e As DragEventArgs) Handles tvwWindows.DragOver
        If dragSource Is tvwReportWindows Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    ''' <summary>
    ''' DoDragDropSelectedNodes returns only after the drop ends or is cancelled, so dragSource can
    ''' be cleared straight after it.
    ''' </summary>
    Private Sub tvwWindows_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwWindows.ItemDrag
        dragSource = tvwWindows
        tvwWindows.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of the left-tree drop: selected left-tree windows that are not yet exported move
    ''' under node2, and node2 joins reportModel when it first gets a child.
    ''' </summary>
    Private Sub tvwReportWindows_DragDrop(sender As Object, e As DragEventArgs) Handles tvwReportWindows.DragDrop
        Dim windowsList As New List(Of WindowItem)

        'get dragged items
        For Each node As TreeNodeAdv In tvwWindows.SelectedNodes
            Dim item As ModelItem = CType(node.Tag, TreeItem).ModelItem

            Select Case item.Type
                Case ModelItemType.T3D
                    If txtFilter.Text = "" Then
                        Dim t3dItem As T3DItem = CType(item, T3DItem)
                        For Each window In t3dItem.windows.Values
                            If Not windowsList.Contains(window) Then windowsList.Add(window)
                        Next
                    Else
                        For Each child As TreeNodeAdv In node.Children
                            Dim windowItem As WindowItem = CType(CType(child.Tag, TreeItem).ModelItem, WindowItem)
                            If Not windowsList.Contains(windowItem) Then windowsList.Add(windowItem)
                        Next
                    End If
                Case ModelItemType.Window
                    Dim windowItem As WindowItem = CType(item, WindowItem)
                    If Not windowsList.Contains(windowItem) Then windowsList.Add(windowItem)
            End Select
        Next

        For Each windowItem In windowsList
            If Not windowItem.export Then
                Dim toRemove As TreeItem = Nothing
                For Each child As TreeItem In windowItem.t3d.node.Nodes
                    If child.ModelItem Is windowItem Then
                        toRemove = child
                        Exit For
                    End If
                Next

                windowItem.t3d.node.Nodes.Remove(toRemove)

                Dim ti As New TreeItem(windowItem.name, imgs.Images("Window"), windowItem)

                windowItem.t3d.node2.Nodes.Add(ti)
                windowItem.export = True

                If Not reportModel.Nodes.Contains(windowItem.t3d.node2) Then
                    reportModel.Nodes.Add(windowItem.t3d.node2)
                End If
            End If
        Next
        If txtFilter.Text <> "" Then
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
        ' Expands the right tree so that newly moved windows are visible.
        tvwReportWindows.ExpandAll()
    End Sub

    Private Sub tvwReportWindows_DragOver(sender As Object, e As DragEventArgs) Handles tvwReportWindows.DragOver
        If dragSource Is tvwWindows Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub tvwReportWindows_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles tvwReportWindows.ItemDrag
        dragSource = tvwReportWindows
        tvwReportWindows.DoDragDropSelectedNodes(DragDropEffects.Move)
        dragSource = Nothing
    End Sub

    ''' <summary>
    ''' Clearing the filter puts back the models that hold the real state, along with the default
    ''' expansion.
    ''' </summary>
    Private Sub txtFilter_TextChanged(sender As Object, e As EventArgs) Handles txtFilter.TextChanged

        If txtFilter.Text = "" Then

            tvwWindows.Model = zonesModel
            tvwReportWindows.Model = reportModel
            tvwReportWindows.ExpandAll()
            For Each item As TreeNodeAdv In tvwWindows.AllNodes
                If item.Level = 1 Then item.IsExpanded = True
            Next

        Else
            filterTreeView(filterUsingString(txtFilter.Text))
        End If
    End Sub

    ''' <summary>
    ''' Returns every WindowItem whose name contains the text, ignoring case. Regex.Escape makes
    ''' characters such as "." match literally, so "w1" matches "W1-North".
    ''' </summary>
    Function filterUsingString(str As String) As Collection
        Dim filterText As String = str

        ' Clear collection of found nodes  
        Dim foundZoneNodes As New Collection

        For Each item In model
            For Each window In item.windows.Values
                Dim regEx As New Regex(Regex.Escape(filterText), RegexOptions.IgnoreCase)

                If regEx.IsMatch(window.name) Then
                    ' Add find node in collection.  
                    foundZoneNodes.Add(window)
                End If
            Next
        Next

        Return foundZoneNodes
    End Function

    ''' <summary>
    ''' Builds a new pair of parent nodes for each T3DItem and places each matched window by its
    ''' export flag: right when exported, left otherwise. The nodes built here are not item.node or
    ''' item.node2, so drag handlers still edit the unfiltered trees.
    ''' </summary>
    Sub filterTreeView(foundZoneNodes As Collection)

        ' Clear nodes.  
        filteredReportModel.Nodes.Clear()
        filteredZonesModel.Nodes.Clear()

        For Each item In model

            Dim name As String = item.name.Replace("/", "\").Split("\").Last

            Dim nd As New TreeItem(item.name, imgs.Images("t3dIcon"), item)
            Dim nd2 As New TreeItem(item.name, imgs.Images("t3dIcon"), item)

            ' Add the names to the tree.  
            For Each orderItem As WindowItem In foundZoneNodes
                Dim zi As New TreeItem(orderItem.name, imgs.Images("Window"), orderItem)

                ' Names are already bare file names, so taking the last path segment leaves
                ' "a.tbd" as "a.tbd", and matches attach to their own item.
                If orderItem.t3d.name = name Then
                    If orderItem.export Then
                        nd2.Nodes.Add(zi)
                    Else
                        nd.Nodes.Add(zi)
                    End If
                End If
            Next

            filteredReportModel.Nodes.Add(nd2)
            filteredZonesModel.Nodes.Add(nd)
        Next


        ' The left view switches only when the unfiltered model has nodes. The right view shows
        ' the filtered model only when reportModel has a node, and otherwise stays on the empty
        ' reportModel.
        If zonesModel.Nodes.Count > 0 Then tvwWindows.Model = filteredZonesModel
        If reportModel.Nodes.Count > 0 Then tvwReportWindows.Model = filteredReportModel Else tvwReportWindows.Model = reportModel

        tvwWindows.ExpandAll()
        tvwReportWindows.ExpandAll()
    End Sub
End Class
