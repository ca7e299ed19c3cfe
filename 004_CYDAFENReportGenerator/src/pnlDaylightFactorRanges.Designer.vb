<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlDaylightFactorRanges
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
        Me.grdZones = New System.Windows.Forms.DataGridView()
        Me.colCalculation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZoneSet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExport = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colBaseDF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMargin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.radGroupBandMargin = New System.Windows.Forms.RadioButton()
        Me.radGroupByZone = New System.Windows.Forms.RadioButton()
        CType(Me.grdZones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdZones
        '
        Me.grdZones.AllowUserToAddRows = False
        Me.grdZones.AllowUserToDeleteRows = False
        Me.grdZones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdZones.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCalculation, Me.colZoneSet, Me.colZone, Me.colExport, Me.colBaseDF, Me.colMargin})
        Me.grdZones.Location = New System.Drawing.Point(8, 8)
        Me.grdZones.Name = "grdZones"
        Me.grdZones.Size = New System.Drawing.Size(584, 320)
        Me.grdZones.TabIndex = 0
        '
        'colCalculation
        '
        Me.colCalculation.HeaderText = "Calculation"
        Me.colCalculation.Name = "colCalculation"
        Me.colCalculation.ReadOnly = True
        '
        'colZoneSet
        '
        Me.colZoneSet.HeaderText = "Zone set"
        Me.colZoneSet.Name = "colZoneSet"
        Me.colZoneSet.ReadOnly = True
        '
        'colZone
        '
        Me.colZone.HeaderText = "Zone"
        Me.colZone.Name = "colZone"
        Me.colZone.ReadOnly = True
        '
        'colExport
        '
        Me.colExport.HeaderText = "Report"
        Me.colExport.Name = "colExport"
        '
        'colBaseDF
        '
        Me.colBaseDF.HeaderText = "Base DF"
        Me.colBaseDF.Name = "colBaseDF"
        '
        'colMargin
        '
        Me.colMargin.HeaderText = "Margin"
        Me.colMargin.Name = "colMargin"
        '
        'radGroupBandMargin
        '
        Me.radGroupBandMargin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radGroupBandMargin.AutoSize = True
        Me.radGroupBandMargin.Checked = True
        Me.radGroupBandMargin.Location = New System.Drawing.Point(8, 340)
        Me.radGroupBandMargin.Name = "radGroupBandMargin"
        Me.radGroupBandMargin.TabIndex = 1
        Me.radGroupBandMargin.TabStop = True
        Me.radGroupBandMargin.Text = "Group by margin"
        '
        'radGroupByZone
        '
        Me.radGroupByZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radGroupByZone.AutoSize = True
        Me.radGroupByZone.Location = New System.Drawing.Point(180, 340)
        Me.radGroupByZone.Name = "radGroupByZone"
        Me.radGroupByZone.TabIndex = 2
        Me.radGroupByZone.Text = "Group per zone"
        '
        'pnlDaylightFactorRanges
        '
        Me.Controls.Add(Me.grdZones)
        Me.Controls.Add(Me.radGroupBandMargin)
        Me.Controls.Add(Me.radGroupByZone)
        Me.Name = "pnlDaylightFactorRanges"
        Me.Size = New System.Drawing.Size(600, 370)
        CType(Me.grdZones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdZones As System.Windows.Forms.DataGridView
    Friend WithEvents colCalculation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZoneSet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colZone As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExport As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colBaseDF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMargin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents radGroupBandMargin As System.Windows.Forms.RadioButton
    Friend WithEvents radGroupByZone As System.Windows.Forms.RadioButton
End Class
