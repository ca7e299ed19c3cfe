' Builds a selectable tree of simulation components and reports selection changes through one
' model-level event. SysComponentModel holds the top-level ComponentNode items and re-raises each
' one's SelectedChanged as SelectionChanged. Nested nodes forward their own changes to their
' parent through OnSelectionChanged, so a change at any depth bubbles up to the model. A
' ComponentNode that wraps an air-side ComponentGroup creates a child node per component, buckets
' them by the numeric [n] prefix of their dynamic names, and puts each bucket that holds a
' SystemZone under a GroupNode titled with that zone. Setting Selected pushes the same flag down
' to descendant nodes without events, then raises a single event.
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree

Friend Class SysComponentModel
    Inherits TreeModel

    Public Event SelectionChanged()

    Public Sub AddComponentNodeAndObserveEvents(ByVal node As ComponentNode)
        ' The handler ignores the new value, so listeners must re-read the Selected flags they
        ' need. Nested nodes reach this handler only because each level forwards its events to its
        ' parent.
        AddHandler node.SelectedChanged, Sub(value As Boolean)
                                             RaiseEvent SelectionChanged()
                                         End Sub
        Me.Nodes.Add(node)
    End Sub

    ''' <summary>
    ''' Returns every node in depth-first pre-order: each top-level node followed by its whole
    ''' subtree, then the next top-level node. An empty model gives an empty list.
    ''' </summary>
    Public Function GetAllNodes() As List(Of Tree.Node)
        Dim nodes As New List(Of Tree.Node)

        For Each n As Tree.Node In Me.Nodes
            nodes.Add(n)
            GetNodesRecursive(n, nodes)
        Next

        Return nodes
    End Function

    ''' <summary>
    ''' Appends the descendants of node, but not node itself, in pre-order to the given list.
    ''' </summary>
    Public Shared Sub GetNodesRecursive(ByVal node As Tree.Node, ByRef nodes As List(Of Tree.Node))
        For Each n As Tree.Node In node.Nodes
            nodes.Add(n)
            GetNodesRecursive(n, nodes)
        Next
    End Sub

End Class

Class SelectableNode
    Inherits Tree.Node

    Private Property selectedField As Boolean = True

    Public Event SelectedChanged(ByVal value As Boolean)

    Public Property Selected() As Boolean
        Get
            Return selectedField
        End Get
        Set(ByVal value As Boolean)
            ' Children are updated before the event fires, so handlers see the whole subtree
            ' already in the new state.
            selectedField = value
            SetChildrenSelected(value)
            RaiseEvent SelectedChanged(value)
        End Set
    End Property

    ''' <summary>
    ''' Set the selected property without throwing events.
    ''' </summary>
    Friend Sub ChangeSelectedStateNoEvents(ByVal value As Boolean)
        Me.selectedField = value
    End Sub

    ''' <summary>
    ''' Collects all descendants first, then sets each one without events, so a single change raises
    ''' one SelectedChanged from this node instead of one per descendant.
    ''' </summary>
    Private Sub SetChildrenSelected(ByVal value As Boolean)
        Dim nodes As New List(Of Tree.Node)
        For Each n As Tree.Node In Me.Nodes
            nodes.Add(n)
            SysComponentModel.GetNodesRecursive(n, nodes)
        Next

        For Each n As Tree.Node In nodes
            Dim gn = TryCast(n, GroupNode)
            Dim sn = TryCast(n, ComponentNode)

            If gn IsNot Nothing Then
                gn.ChangeSelectedStateNoEvents(value)
            ElseIf sn IsNot Nothing Then
                sn.ChangeSelectedStateNoEvents(value)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Child nodes subscribe through this method, so their changes are re-raised from the parent
    ''' and keep bubbling up to the model.
    ''' </summary>
    Protected Overridable Sub OnSelectionChanged(ByVal v As Boolean)
        RaiseEvent SelectedChanged(v)
    End Sub
End Class

Class ComponentNode
    Inherits SelectableNode

    Private componentField As Object

    Public ReadOnly Property Component As Object
        Get
            Return componentField
        End Get
    End Property

    Public Sub New(ByVal component As Object)
        Me.componentField = component

        ' The Is test matches the exact runtime type, so a subclass of ComponentGroup or
        ' PlantGroup gets no children. Any other component becomes a leaf.
        If (componentField.GetType() Is GetType(Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup)) Then
            Dim group As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup = componentField
            PopulateChildren(group)
        ElseIf (componentField.GetType() Is GetType(Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup)) Then
            Dim pg As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup = componentField
            PopulateChildren(pg)
        End If

    End Sub


    Private Sub PopulateChildren(ByVal componentField As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.ComponentGroup)
        Dim nodesList = New List(Of ComponentNode)

        ' 3. Make a list of the child nodes.
        For i = 1 To componentField.GetComponentCount()
            ' Components are fetched by one-based index. Each child's events go to this node, not
            ' to the zone node it later sits under.
            Dim component = componentField.GetComponent(i)
            Dim n = New ComponentNode(component)
            AddHandler n.SelectedChanged, Sub(v As Boolean) OnSelectionChanged(v)

            nodesList.Add(n)
        Next

        ' 4. Regroup the list such that each of its entries relate to the specific zone components.
        Dim groupsByZoneName = groupByZoneName(nodesList)

        ' Each zone becomes a GroupNode holding that bucket's nodes, including the SystemZone node
        ' itself. Buckets without a zone were already dropped, so their components never appear in
        ' the tree.
        For Each k_v In groupsByZoneName
            Dim zoneName = k_v.Key
            Dim zoneNodes = k_v.Value.GetEnumerator

            Dim zoneNode = New GroupNode(zoneName)
            AddHandler zoneNode.SelectedChanged, Sub(value As Boolean)
                                                     OnSelectionChanged(value)
                                                 End Sub

            While zoneNodes.MoveNext
                Dim n = zoneNodes.Current
                zoneNode.Nodes.Add(n)
            End While

            Me.Nodes.Add(zoneNode)
        Next

    End Sub

    ' 2. Regroup the given input list into a dictionary of zone name vs list of components within the zone.
    Public Function groupByZoneName(ByVal objects As List(Of ComponentNode)) As Dictionary(Of String, List(Of ComponentNode))
        ' Example: names [3] Fan, [3] Zone A and [5] Coil, where [3] Zone A is a SystemZone, give
        ' buckets 3 and 5. Bucket 3 is keyed by that SystemZone's dynamic name, while bucket 5 has
        ' no SystemZone and is dropped. Names without a bracket prefix all share bucket -1.
        Dim componentGroups As New Dictionary(Of Integer, List(Of ComponentNode))

        ' a. Group into component groups keyed by number.
        For Each obj As ComponentNode In objects
            Dim componentGroupNumber = findComponentGroupNumber(obj)

            If Not componentGroups.ContainsKey(componentGroupNumber) Then componentGroups.Add(componentGroupNumber, New List(Of ComponentNode)())
            componentGroups.Item(componentGroupNumber).Add(obj)
        Next

        ' b. Go through each component group to identify the zone name. Group into dictionary keyed by the zone name.
        Dim zoneComponentGroups As New Dictionary(Of String, List(Of ComponentNode))
        For Each v In componentGroups.Values
            Dim zoneComponentName = findZoneComponentName(v)

            If zoneComponentName IsNot Nothing Then
                zoneComponentGroups.Add(zoneComponentName, v)
            End If
        Next

        Return (zoneComponentGroups)
    End Function

    Private Function findZoneComponentName(ByVal objects As List(Of ComponentNode)) As String
        ' The first SystemZone in the bucket supplies the name. Nothing means the bucket has no
        ' zone.
        For Each oi As ComponentNode In objects
            If TypeOf oi.Component Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone Then
                Dim zone = CType(oi.Component, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemZone)
                Return zone.GetDynamicName
            End If
        Next

        Return Nothing
    End Function

    Private Function findComponentGroupNumber(ByVal o As ComponentNode) As Integer

        Dim objectName As String = Nothing

        If TypeOf o.Component Is Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent Then
            objectName = CType(o.Component, Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent).GetDynamicName
        ElseIf TypeOf o.Component Is Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent Then
            objectName = CType(o.Component, Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent).GetDynamicName()
        Else
            Throw New NotImplementedException()
        End If

        ' Reads the digits inside a leading [..]. For example, [12] Supply Fan yields 12, and a
        ' name without a leading bracket yields -1. Only SystemComponent and PlantComponent names
        ' are read.
        Dim reg = New System.Text.RegularExpressions.Regex("^\[([0-9]*)\]")
        Dim matches = reg.Match(objectName)

        If matches.Length > 0 Then
            Return Integer.Parse(matches.Groups.Item(1).Value)
        Else
            Return -1
        End If
    End Function

    Private Sub PopulateChildren(ByVal componentField As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantGroup)
        Throw New NotImplementedException()
    End Sub

    Public ReadOnly Property Name As String
        Get
            If TypeOf componentField Is CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent Then
                Dim c As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.AirSide.SystemComponent = componentField
                Return c.GetDynamicName
            ElseIf TypeOf componentField Is CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent Then
                Dim c As CYDAFEN.ReportGenerator.Data.ResultExtraction.TPDCalc.Components.Plant.PlantComponent = componentField
                Return c.GetDynamicName
            Else
                Throw New NotImplementedException()
            End If
        End Get
    End Property
End Class

Class GroupNode
    Inherits SelectableNode

    Public Property Name As String

    Public Sub New(ByVal zone_name As String)
        ' A zone named Office is shown as Zone: Office.
        Me.Name = String.Format("Zone: {0}", zone_name)
    End Sub

    Private Sub SetChildrenSelected(ByVal value As Boolean)
        Dim nodes As New List(Of Tree.Node)
        For Each n As ComponentNode In Me.Nodes
            nodes.Add(n)
            SysComponentModel.GetNodesRecursive(n, nodes)
        Next

        For Each n As ComponentNode In nodes
            n.ChangeSelectedStateNoEvents(value)
        Next
    End Sub
End Class
