<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<Global.System.Runtime.InteropServices.ComVisible(False)>
Partial Class pnlMain
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.rvwMain = New Microsoft.Reporting.WinForms.ReportViewer()
        Me.SuspendLayout()
        '
        'rvwMain
        '
        Me.rvwMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rvwMain.Location = New System.Drawing.Point(0, 0)
        Me.rvwMain.Name = "rvwMain"
        Me.rvwMain.Size = New System.Drawing.Size(566, 631)
        Me.rvwMain.TabIndex = 0
        '
        'pnlMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rvwMain)
        Me.Name = "pnlMain"
        Me.Size = New System.Drawing.Size(566, 631)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rvwMain As Microsoft.Reporting.WinForms.ReportViewer

End Class
