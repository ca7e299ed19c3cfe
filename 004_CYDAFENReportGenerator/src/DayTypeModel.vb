' Defines a tree model for day types and a node pairing a day type's name with a schedule, which
' defaults to the shared ignore placeholder.
Imports CYDAFEN.Controls
Imports CYDAFEN.Controls.Tree

Public Class DayTypeModel
    Inherits TreeModel

End Class

Public Class DTScheduleNode
    Inherits Tree.Node
    Public DayType As String
    Dim dt As TBDDayType
    Public Schedule As TBDSchedule = TBDSchedule.IgnoreSchedule

    Public Sub New(ByVal dt As TBDDayType)
        Me.dt = dt
        Me.DayType = dt.Name
    End Sub

End Class
