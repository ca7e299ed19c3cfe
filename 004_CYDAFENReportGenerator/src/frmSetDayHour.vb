''' <summary>
''' Asks for the day of the year (1 to 365) and the hour (1 to 24) of a load breakdown.
''' </summary>
Public Class frmSetDayHour
    Inherits Form

    ''' <summary>
    ''' Clamping is needed because NumericUpDown throws ArgumentOutOfRangeException for a value
    ''' outside Minimum and Maximum. So day 0 becomes 1 and day 400 becomes 365.
    ''' </summary>
    Private ReadOnly nudDay As New NumericUpDown With {.Minimum = 1, .Maximum = 365, .Location = New Point(80, 10), .Width = 80}
    Private ReadOnly nudHour As New NumericUpDown With {.Minimum = 1, .Maximum = 24, .Location = New Point(80, 40), .Width = 80}

    Public Sub New(day As Integer, hour As Integer)
        nudDay.Value = Math.Min(Math.Max(day, 1), 365)
        nudHour.Value = Math.Min(Math.Max(hour, 1), 24)
        Dim lblDay As New Label With {.Text = reportGlobals.RM.GetString("Day"), .Location = New Point(12, 12), .AutoSize = True}
        Dim lblHour As New Label With {.Text = reportGlobals.RM.GetString("Hour"), .Location = New Point(12, 42), .AutoSize = True}
        ' The button's DialogResult closes the modal dialog with OK directly. No check is needed,
        ' since the spinners only hold values within their ranges.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(12, 76), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(96, 76), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({lblDay, nudDay, lblHour, nudHour, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(190, 110)
        Text = reportGlobals.RM.GetString("PLC_ReportDayHour")
    End Sub

    ''' <summary>
    ''' Read after the dialog closes. The spinner's range keeps the result between 1 and 365.
    ''' </summary>
    Public ReadOnly Property Day As Integer
        Get
            Return CInt(nudDay.Value)
        End Get
    End Property

    Public ReadOnly Property Hour As Integer
        Get
            Return CInt(nudHour.Value)
        End Get
    End Property

End Class
