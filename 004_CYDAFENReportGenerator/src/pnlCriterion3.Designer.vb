<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlCriterion3
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpCountry = New System.Windows.Forms.GroupBox()
        Me.radEngland = New System.Windows.Forms.RadioButton()
        Me.radScotland = New System.Windows.Forms.RadioButton()
        Me.radWales = New System.Windows.Forms.RadioButton()
        Me.grpCountry.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCountry
        '
        Me.grpCountry.Controls.Add(Me.radEngland)
        Me.grpCountry.Controls.Add(Me.radScotland)
        Me.grpCountry.Controls.Add(Me.radWales)
        Me.grpCountry.Location = New System.Drawing.Point(8, 8)
        Me.grpCountry.Name = "grpCountry"
        Me.grpCountry.Size = New System.Drawing.Size(200, 100)
        Me.grpCountry.TabIndex = 0
        Me.grpCountry.TabStop = False
        '
        'radEngland
        '
        Me.radEngland.AutoSize = True
        Me.radEngland.Checked = True
        Me.radEngland.Location = New System.Drawing.Point(12, 20)
        Me.radEngland.Name = "radEngland"
        Me.radEngland.TabIndex = 0
        Me.radEngland.TabStop = True
        '
        'radScotland
        '
        Me.radScotland.AutoSize = True
        Me.radScotland.Location = New System.Drawing.Point(12, 44)
        Me.radScotland.Name = "radScotland"
        Me.radScotland.TabIndex = 1
        '
        'radWales
        '
        Me.radWales.AutoSize = True
        Me.radWales.Location = New System.Drawing.Point(12, 68)
        Me.radWales.Name = "radWales"
        Me.radWales.TabIndex = 2
        '
        'pnlCriterion3
        '
        Me.Controls.Add(Me.grpCountry)
        Me.Name = "pnlCriterion3"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.grpCountry.ResumeLayout(False)
        Me.grpCountry.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpCountry As System.Windows.Forms.GroupBox
    Friend WithEvents radEngland As System.Windows.Forms.RadioButton
    Friend WithEvents radScotland As System.Windows.Forms.RadioButton
    Friend WithEvents radWales As System.Windows.Forms.RadioButton
End Class
