''' <summary>
''' Window holding the schedule editor; closing it saves the edited schedules to the model file.
''' </summary>
Public Class frmEditSchedules
    Inherits Form

    Private ReadOnly editor As New ctrlEditSchedules With {.Dock = DockStyle.Fill}

    Public Sub New()
        Controls.Add(editor)
        ClientSize = New Size(editor.Width, editor.Height)
        Text = reportGlobals.RM.GetString("F_ReportSchedule")
    End Sub

    Public Sub PopulateSchedules(ByVal schedules As List(Of TBDSchedule), ByVal tbdDocPath As String)
        editor.PopulateSchedules(schedules, tbdDocPath)
    End Sub

End Class
