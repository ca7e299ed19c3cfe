''' <summary>
''' Asks for one wind speed (display units, 0.1 to 10) for the selected zones. LastValidValue holds
''' the text accepted with OK.
''' </summary>
Public Class frmSetWindSpeed
    Inherits Form

    ''' <summary>
    ''' The box starts with the same text as LastValidValue, so cancelling at once leaves the
    ''' minimum, 0.1.
    ''' </summary>
    Private ReadOnly txtValue As New TextBox With {.Location = New Point(12, 32), .Width = 120, .Text = "0.1"}

    Public Property LastValidValue As String = "0.1"

    Public Sub New()
        Dim unit As New TasConv.TasUnit
        unit.Init(1, 32)
        Dim lbl As New Label With {.Location = New Point(12, 10), .AutoSize = True,
                                   .Text = String.Format("{0} ({1})", reportGlobals.RM.GetString("DFES_WindSpeed"), unit.GetUnitString)}
        ' OK has no DialogResult of its own. The click handler sets it only after validation, so
        ' invalid input keeps the dialog open.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(12, 64)}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(96, 64), .DialogResult = DialogResult.Cancel}
        AddHandler btnOK.Click, AddressOf btnOK_Click
        Controls.AddRange({lbl, txtValue, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(190, 100)
        Text = reportGlobals.RM.GetString("DFES_WindSpeed")
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs)
        Dim value As Double
        ' Both bounds are inclusive: 0.1 and 10 pass, while 0.05, 10.5 and non-numbers are
        ' rejected. OrElse skips the range checks when parsing fails.
        If Not Double.TryParse(txtValue.Text, value) OrElse value < 0.1 OrElse value > 10 Then
            MsgBox(reportGlobals.RM.GetString("pnlTSDAnnualLoads_InvalidInput"))
            Return
        End If
        ' The raw text is stored rather than the parsed number, so "2.50" stays "2.50".
        LastValidValue = txtValue.Text
        DialogResult = DialogResult.OK
    End Sub

End Class
