<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlPercentileLoads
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlPercentileLoads))
        Me.tlpPercentileLoads = New System.Windows.Forms.TableLayoutPanel()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReportZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grbOptions = New System.Windows.Forms.GroupBox()
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStartDay = New System.Windows.Forms.Label()
        Me.lblEndDay = New System.Windows.Forms.Label()
        Me.ntxtEndDay = New CYDAFEN.Controls.NumericTextBox()
        Me.lblParam = New System.Windows.Forms.Label()
        Me.cbxParam = New System.Windows.Forms.ComboBox()
        Me.radAllHours = New System.Windows.Forms.RadioButton()
        Me.radOccHours = New System.Windows.Forms.RadioButton()
        Me.ntxtStartDay = New CYDAFEN.Controls.NumericTextBox()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblZoneFilter = New System.Windows.Forms.Label()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpPercentileLoads.SuspendLayout
        Me.grpZones.SuspendLayout
        Me.grpReportZones.SuspendLayout
        Me.grbOptions.SuspendLayout
        Me.tlpOptions.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.SuspendLayout
        '
        'tlpPercentileLoads
        '
        Me.tlpPercentileLoads.ColumnCount = 2
        Me.tlpPercentileLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.tlpPercentileLoads.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.tlpPercentileLoads.Controls.Add(Me.grpZones, 0, 2)
        Me.tlpPercentileLoads.Controls.Add(Me.grpReportZones, 1, 2)
        Me.tlpPercentileLoads.Controls.Add(Me.grbOptions, 1, 0)
        Me.tlpPercentileLoads.Controls.Add(Me.lblTSDZones, 0, 0)
        Me.tlpPercentileLoads.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.tlpPercentileLoads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPercentileLoads.Location = New System.Drawing.Point(0, 0)
        Me.tlpPercentileLoads.Name = "tlpPercentileLoads"
        Me.tlpPercentileLoads.RowCount = 3
        Me.tlpPercentileLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120!))
        Me.tlpPercentileLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30!))
        Me.tlpPercentileLoads.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlpPercentileLoads.Size = New System.Drawing.Size(712, 519)
        Me.tlpPercentileLoads.TabIndex = 0
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tvwZones)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(3, 153)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Size = New System.Drawing.Size(350, 363)
        Me.grpZones.TabIndex = 0
        Me.grpZones.TabStop = false
        Me.grpZones.Text = "Available Zones"
        '
        'tvwZones
        '
        Me.tvwZones.AllowDrop = true
        Me.tvwZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwZones.Columns.Add(Me.tcZones)
        Me.tvwZones.DefaultToolTipProvider = Nothing
        Me.tvwZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwZones.Location = New System.Drawing.Point(3, 16)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(344, 344)
        Me.tvwZones.TabIndex = 0
        Me.tvwZones.Text = "TreeViewAdv1"
        Me.tvwZones.UseColumns = true
        '
        'tcZones
        '
        Me.tcZones.Header = "Zones"
        Me.tcZones.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcZones.TooltipText = Nothing
        Me.tcZones.Width = 300
        '
        'NodeIcon1
        '
        Me.NodeIcon1.DataPropertyName = "Image"
        Me.NodeIcon1.LeftMargin = 1
        Me.NodeIcon1.ParentColumn = Me.tcZones
        '
        'NodeTextBox1
        '
        Me.NodeTextBox1.DataPropertyName = "Text"
        Me.NodeTextBox1.EditEnabled = false
        Me.NodeTextBox1.IncrementalSearchEnabled = true
        Me.NodeTextBox1.LeftMargin = 3
        Me.NodeTextBox1.ParentColumn = Me.tcZones
        '
        'grpReportZones
        '
        Me.grpReportZones.Controls.Add(Me.tvwReportZones)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(359, 153)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Size = New System.Drawing.Size(350, 363)
        Me.grpReportZones.TabIndex = 1
        Me.grpReportZones.TabStop = false
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = true
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReportZones)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(3, 16)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(344, 344)
        Me.tvwReportZones.TabIndex = 0
        Me.tvwReportZones.Text = "TreeViewAdv2"
        Me.tvwReportZones.UseColumns = true
        '
        'tcReportZones
        '
        Me.tcReportZones.Header = "Zones"
        Me.tcReportZones.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReportZones.TooltipText = Nothing
        Me.tcReportZones.Width = 300
        '
        'NodeIcon2
        '
        Me.NodeIcon2.DataPropertyName = "Image"
        Me.NodeIcon2.LeftMargin = 1
        Me.NodeIcon2.ParentColumn = Me.tcReportZones
        '
        'NodeTextBox2
        '
        Me.NodeTextBox2.DataPropertyName = "Text"
        Me.NodeTextBox2.EditEnabled = false
        Me.NodeTextBox2.IncrementalSearchEnabled = true
        Me.NodeTextBox2.LeftMargin = 3
        Me.NodeTextBox2.ParentColumn = Me.tcReportZones
        '
        'grbOptions
        '
        Me.grbOptions.Controls.Add(Me.tlpOptions)
        Me.grbOptions.Location = New System.Drawing.Point(359, 3)
        Me.grbOptions.Name = "grbOptions"
        Me.grbOptions.Size = New System.Drawing.Size(350, 114)
        Me.grbOptions.TabIndex = 4
        Me.grbOptions.TabStop = false
        Me.grbOptions.Text = "Options"
        '
        'tlpOptions
        '
        Me.tlpOptions.ColumnCount = 5
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 114!))
        Me.tlpOptions.Controls.Add(Me.lblStartDay, 0, 0)
        Me.tlpOptions.Controls.Add(Me.lblEndDay, 3, 0)
        Me.tlpOptions.Controls.Add(Me.ntxtEndDay, 4, 0)
        Me.tlpOptions.Controls.Add(Me.lblParam, 0, 1)
        Me.tlpOptions.Controls.Add(Me.cbxParam, 1, 1)
        Me.tlpOptions.Controls.Add(Me.radAllHours, 0, 2)
        Me.tlpOptions.Controls.Add(Me.radOccHours, 3, 2)
        Me.tlpOptions.Controls.Add(Me.ntxtStartDay, 1, 0)
        Me.tlpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptions.Location = New System.Drawing.Point(3, 16)
        Me.tlpOptions.Name = "tlpOptions"
        Me.tlpOptions.RowCount = 3
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.Size = New System.Drawing.Size(344, 95)
        Me.tlpOptions.TabIndex = 0
        '
        'lblStartDay
        '
        Me.lblStartDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStartDay.AutoSize = true
        Me.lblStartDay.Location = New System.Drawing.Point(3, 9)
        Me.lblStartDay.Name = "lblStartDay"
        Me.lblStartDay.Size = New System.Drawing.Size(51, 13)
        Me.lblStartDay.TabIndex = 0
        Me.lblStartDay.Text = "Start Day"
        '
        'lblEndDay
        '
        Me.lblEndDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEndDay.AutoSize = true
        Me.lblEndDay.Location = New System.Drawing.Point(163, 9)
        Me.lblEndDay.Name = "lblEndDay"
        Me.lblEndDay.Size = New System.Drawing.Size(48, 13)
        Me.lblEndDay.TabIndex = 1
        Me.lblEndDay.Text = "End Day"
        '
        'ntxtEndDay
        '
        Me.ntxtEndDay.AllowDecimalSeperator = false
        Me.ntxtEndDay.AllowNegativeSign = false
        Me.ntxtEndDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ntxtEndDay.Location = New System.Drawing.Point(233, 5)
        Me.ntxtEndDay.Name = "ntxtEndDay"
        Me.ntxtEndDay.Size = New System.Drawing.Size(54, 20)
        Me.ntxtEndDay.TabIndex = 3
        '
        'lblParam
        '
        Me.lblParam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblParam.AutoSize = true
        Me.lblParam.Location = New System.Drawing.Point(3, 40)
        Me.lblParam.Name = "lblParam"
        Me.lblParam.Size = New System.Drawing.Size(58, 13)
        Me.lblParam.TabIndex = 4
        Me.lblParam.Text = "Parameter:"
        '
        'cbxParam
        '
        Me.tlpOptions.SetColumnSpan(Me.cbxParam, 4)
        Me.cbxParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxParam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxParam.FormattingEnabled = true
        Me.cbxParam.Location = New System.Drawing.Point(73, 34)
        Me.cbxParam.Name = "cbxParam"
        Me.cbxParam.Size = New System.Drawing.Size(268, 21)
        Me.cbxParam.TabIndex = 5
        '
        'radAllHours
        '
        Me.radAllHours.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radAllHours.AutoSize = true
        Me.tlpOptions.SetColumnSpan(Me.radAllHours, 2)
        Me.radAllHours.Location = New System.Drawing.Point(3, 70)
        Me.radAllHours.Name = "radAllHours"
        Me.radAllHours.Size = New System.Drawing.Size(104, 17)
        Me.radAllHours.TabIndex = 6
        Me.radAllHours.TabStop = true
        Me.radAllHours.Text = "Analyse all hours"
        Me.radAllHours.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.radAllHours.UseVisualStyleBackColor = true
        '
        'radOccHours
        '
        Me.radOccHours.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radOccHours.AutoSize = true
        Me.tlpOptions.SetColumnSpan(Me.radOccHours, 2)
        Me.radOccHours.Location = New System.Drawing.Point(163, 70)
        Me.radOccHours.Name = "radOccHours"
        Me.radOccHours.Size = New System.Drawing.Size(160, 17)
        Me.radOccHours.TabIndex = 7
        Me.radOccHours.TabStop = true
        Me.radOccHours.Text = "Analyse occupied hours only"
        Me.radOccHours.UseVisualStyleBackColor = true
        '
        'ntxtStartDay
        '
        Me.ntxtStartDay.AllowDecimalSeperator = false
        Me.ntxtStartDay.AllowNegativeSign = false
        Me.ntxtStartDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ntxtStartDay.Location = New System.Drawing.Point(73, 5)
        Me.ntxtStartDay.Name = "ntxtStartDay"
        Me.ntxtStartDay.Size = New System.Drawing.Size(54, 20)
        Me.ntxtStartDay.TabIndex = 2
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = true
        Me.lblTSDZones.Location = New System.Drawing.Point(3, 53)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(224, 13)
        Me.lblTSDZones.TabIndex = 2
        Me.lblTSDZones.Text = "Select which zones will be used for this report."
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.tlpPercentileLoads.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblZoneFilter, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 123)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(706, 24)
        Me.TableLayoutPanel1.TabIndex = 5
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(83, 3)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(620, 20)
        Me.txtFilter.TabIndex = 3
        '
        'lblZoneFilter
        '
        Me.lblZoneFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.lblZoneFilter.AutoSize = true
        Me.lblZoneFilter.Location = New System.Drawing.Point(3, 11)
        Me.lblZoneFilter.Name = "lblZoneFilter"
        Me.lblZoneFilter.Size = New System.Drawing.Size(60, 13)
        Me.lblZoneFilter.TabIndex = 4
        Me.lblZoneFilter.Text = "Zone Filter:"
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'pnlPercentileLoads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpPercentileLoads)
        Me.Name = "pnlPercentileLoads"
        Me.Size = New System.Drawing.Size(712, 519)
        Me.tlpPercentileLoads.ResumeLayout(false)
        Me.tlpPercentileLoads.PerformLayout
        Me.grpZones.ResumeLayout(false)
        Me.grpReportZones.ResumeLayout(false)
        Me.grbOptions.ResumeLayout(false)
        Me.tlpOptions.ResumeLayout(false)
        Me.tlpOptions.PerformLayout
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.ResumeLayout(false)

End Sub

    Friend WithEvents tlpPercentileLoads As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpZones As System.Windows.Forms.GroupBox
    Friend WithEvents tvwZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents grpReportZones As System.Windows.Forms.GroupBox
    Friend WithEvents tvwReportZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tcZones As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents tcReportZones As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents imgs As System.Windows.Forms.ImageList
    Friend WithEvents NodeIcon1 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox1 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents NodeIcon2 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox2 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents lblTSDZones As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents grbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblStartDay As System.Windows.Forms.Label
    Friend WithEvents lblEndDay As System.Windows.Forms.Label
    Friend WithEvents ntxtStartDay As CYDAFEN.Controls.NumericTextBox
    Friend WithEvents ntxtEndDay As CYDAFEN.Controls.NumericTextBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblZoneFilter As Label
    Friend WithEvents lblParam As Label
    Friend WithEvents cbxParam As ComboBox
    Friend WithEvents radAllHours As RadioButton
    Friend WithEvents radOccHours As RadioButton
End Class
