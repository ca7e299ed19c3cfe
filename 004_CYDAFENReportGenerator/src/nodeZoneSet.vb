''' <summary>
''' Grouping node named after a zone set, under which nodeCalc.refreshDisplay places the result
''' nodes that share that name.
''' </summary>
Public Class nodeZoneSet
    Inherits CYDAFEN.Controls.Tree.Node

    Private nameField As String

    Public Sub New(Name As String)
        nameField = Name
    End Sub

    Public ReadOnly Property Name
        Get
            Return nameField
        End Get
    End Property
    Public ReadOnly Property Icon As Image
        Get
            Return My.Resources.Group
        End Get
    End Property

End Class
