<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlDFES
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlDFES))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.tlpLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcMulti = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcWindSpeed = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.NodeTextBox3 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.NodeTextBox4 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkWeather = New System.Windows.Forms.CheckBox()
        Me.chkPSBP = New System.Windows.Forms.CheckBox()
        Me.lblBuildngCat = New System.Windows.Forms.Label()
        Me.cmbBuildingCat = New System.Windows.Forms.ComboBox()
        Me.cbxDaybydayResults = New System.Windows.Forms.CheckBox()
        Me.chkCeilingFans = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblWeatherWarning = New System.Windows.Forms.Label()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsWindSpeed = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetWindSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.tlpLeft.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.cmsWindSpeed.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpZones
        '
        Me.tlpZones.ColumnCount = 2
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.Controls.Add(Me.lblTSDZones, 0, 0)
        Me.tlpZones.Controls.Add(Me.grpZones, 0, 2)
        Me.tlpZones.Controls.Add(Me.grpReportZones, 1, 2)
        Me.tlpZones.Controls.Add(Me.grpOptions, 1, 0)
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.tlpZones.Controls.Add(Me.lblWeatherWarning, 0, 3)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 4
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 222.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 56.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.tlpZones.Size = New System.Drawing.Size(1305, 958)
        Me.tlpZones.TabIndex = 0
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = True
        Me.lblTSDZones.Location = New System.Drawing.Point(10, 98)
        Me.lblTSDZones.Margin = New System.Windows.Forms.Padding(10, 0, 6, 0)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(408, 25)
        Me.lblTSDZones.TabIndex = 0
        Me.lblTSDZones.Text = "Select which zones will be used for this report."
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tlpLeft)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(10, 287)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.grpZones.Size = New System.Drawing.Size(632, 624)
        Me.grpZones.TabIndex = 1
        Me.grpZones.TabStop = False
        Me.grpZones.Text = "Available Zones"
        '
        'tlpLeft
        '
        Me.tlpLeft.ColumnCount = 1
        Me.tlpLeft.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLeft.Controls.Add(Me.tvwZones, 0, 1)
        Me.tlpLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLeft.Location = New System.Drawing.Point(6, 28)
        Me.tlpLeft.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.tlpLeft.Name = "tlpLeft"
        Me.tlpLeft.RowCount = 2
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLeft.Size = New System.Drawing.Size(620, 590)
        Me.tlpLeft.TabIndex = 0
        '
        'tvwZones
        '
        Me.tvwZones.AllowDrop = True
        Me.tvwZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwZones.Columns.Add(Me.tcZones)
        Me.tvwZones.DefaultToolTipProvider = Nothing
        Me.tvwZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwZones.FullRowSelect = True
        Me.tvwZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwZones.Location = New System.Drawing.Point(6, 6)
        Me.tvwZones.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(608, 578)
        Me.tvwZones.TabIndex = 0
        '
        'tcZones
        '
        Me.tcZones.Header = "Zone"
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
        Me.NodeTextBox1.EditEnabled = False
        Me.NodeTextBox1.IncrementalSearchEnabled = True
        Me.NodeTextBox1.LeftMargin = 3
        Me.NodeTextBox1.ParentColumn = Me.tcZones
        '
        'grpReportZones
        '
        Me.grpReportZones.Controls.Add(Me.tvwReportZones)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(662, 287)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Padding = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.grpReportZones.Size = New System.Drawing.Size(633, 624)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.Columns.Add(Me.tcMulti)
        Me.tvwReportZones.Columns.Add(Me.tcWindSpeed)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(6, 28)
        Me.tvwReportZones.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox3)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox4)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(621, 590)
        Me.tvwReportZones.TabIndex = 0
        Me.tvwReportZones.UseColumns = True
        '
        'tcReport
        '
        Me.tcReport.Header = "Zone"
        Me.tcReport.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReport.TooltipText = Nothing
        Me.tcReport.Width = 225
        '
        'tcMulti
        '
        Me.tcMulti.Header = "Multiplicity"
        Me.tcMulti.IsVisible = False
        Me.tcMulti.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcMulti.TooltipText = Nothing
        Me.tcMulti.Width = 75
        '
        'tcWindSpeed
        '
        Me.tcWindSpeed.Header = "Wind Speed"
        Me.tcWindSpeed.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcWindSpeed.TooltipText = Nothing
        Me.tcWindSpeed.Width = 150
        '
        'NodeIcon2
        '
        Me.NodeIcon2.DataPropertyName = "Image"
        Me.NodeIcon2.LeftMargin = 1
        Me.NodeIcon2.ParentColumn = Me.tcReport
        '
        'NodeTextBox2
        '
        Me.NodeTextBox2.DataPropertyName = "Text"
        Me.NodeTextBox2.EditEnabled = False
        Me.NodeTextBox2.IncrementalSearchEnabled = True
        Me.NodeTextBox2.LeftMargin = 3
        Me.NodeTextBox2.ParentColumn = Me.tcReport
        '
        'NodeTextBox3
        '
        Me.NodeTextBox3.DataPropertyName = "Multi"
        Me.NodeTextBox3.EditEnabled = False
        Me.NodeTextBox3.IncrementalSearchEnabled = True
        Me.NodeTextBox3.LeftMargin = 3
        Me.NodeTextBox3.ParentColumn = Me.tcMulti
        '
        'NodeTextBox4
        '
        Me.NodeTextBox4.DataPropertyName = "WindSpeed"
        Me.NodeTextBox4.IncrementalSearchEnabled = True
        Me.NodeTextBox4.LeftMargin = 3
        Me.NodeTextBox4.ParentColumn = Me.tcWindSpeed
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(658, 6)
        Me.grpOptions.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Padding = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.grpOptions.Size = New System.Drawing.Size(641, 210)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 186.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 356.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkWeather, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkPSBP, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBuildngCat, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbBuildingCat, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbxDaybydayResults, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkCeilingFans, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 28)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(629, 176)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'chkWeather
        '
        Me.chkWeather.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkWeather, 2)
        Me.chkWeather.Location = New System.Drawing.Point(6, 6)
        Me.chkWeather.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.chkWeather.Name = "chkWeather"
        Me.chkWeather.Size = New System.Drawing.Size(223, 29)
        Me.chkWeather.TabIndex = 0
        Me.chkWeather.Text = "Output Weather Data"
        Me.chkWeather.UseVisualStyleBackColor = True
        '
        'chkPSBP
        '
        Me.chkPSBP.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkPSBP, 3)
        Me.chkPSBP.Location = New System.Drawing.Point(6, 50)
        Me.chkPSBP.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.chkPSBP.Name = "chkPSBP"
        Me.chkPSBP.Size = New System.Drawing.Size(544, 29)
        Me.chkPSBP.TabIndex = 1
        Me.chkPSBP.Text = "PSPB Assessment (Invitation to Tender Volume 5 Criteria)"
        Me.chkPSBP.UseVisualStyleBackColor = True
        '
        'lblBuildngCat
        '
        Me.lblBuildngCat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBuildngCat.AutoSize = True
        Me.lblBuildngCat.Location = New System.Drawing.Point(6, 151)
        Me.lblBuildngCat.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblBuildngCat.Name = "lblBuildngCat"
        Me.lblBuildngCat.Size = New System.Drawing.Size(172, 25)
        Me.lblBuildngCat.TabIndex = 2
        Me.lblBuildngCat.Text = "Building Category:"
        '
        'cmbBuildingCat
        '
        Me.cmbBuildingCat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbBuildingCat, 2)
        Me.cmbBuildingCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuildingCat.FormattingEnabled = True
        Me.cmbBuildingCat.Location = New System.Drawing.Point(192, 138)
        Me.cmbBuildingCat.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cmbBuildingCat.Name = "cmbBuildingCat"
        Me.cmbBuildingCat.Size = New System.Drawing.Size(423, 32)
        Me.cmbBuildingCat.TabIndex = 3
        '
        'cbxDaybydayResults
        '
        Me.cbxDaybydayResults.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbxDaybydayResults, 3)
        Me.cbxDaybydayResults.Location = New System.Drawing.Point(6, 94)
        Me.cbxDaybydayResults.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxDaybydayResults.Name = "cbxDaybydayResults"
        Me.cbxDaybydayResults.Size = New System.Drawing.Size(369, 29)
        Me.cbxDaybydayResults.TabIndex = 4
        Me.cbxDaybydayResults.Text = "Day by Day Breakdown for Each Zone"
        Me.cbxDaybydayResults.UseVisualStyleBackColor = True
        '
        'chkCeilingFans
        '
        Me.chkCeilingFans.AutoSize = True
        Me.chkCeilingFans.Location = New System.Drawing.Point(277, 3)
        Me.chkCeilingFans.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkCeilingFans.Name = "chkCeilingFans"
        Me.chkCeilingFans.Size = New System.Drawing.Size(147, 29)
        Me.chkCeilingFans.TabIndex = 5
        Me.chkCeilingFans.Text = "Ceiling Fans"
        Me.chkCeilingFans.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 312.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 228)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1293, 44)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(6, 16)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(6, 14, 6, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(253, 25)
        Me.lblFilter.TabIndex = 0
        Me.lblFilter.Text = "Filter Zones by Zone Name:"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(318, 6)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(969, 29)
        Me.txtFilter.TabIndex = 1
        '
        'lblWeatherWarning
        '
        Me.lblWeatherWarning.AutoSize = True
        Me.lblWeatherWarning.Location = New System.Drawing.Point(6, 920)
        Me.lblWeatherWarning.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblWeatherWarning.Name = "lblWeatherWarning"
        Me.lblWeatherWarning.Size = New System.Drawing.Size(637, 38)
        Me.lblWeatherWarning.TabIndex = 5
        Me.lblWeatherWarning.Text = "*Please note that this report takes the weather data from the TBD file, not the T" &
    "SD file."
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'cmsWindSpeed
        '
        Me.cmsWindSpeed.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsWindSpeed.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetWindSpeedToolStripMenuItem})
        Me.cmsWindSpeed.Name = "cmsWindSpeed"
        Me.cmsWindSpeed.Size = New System.Drawing.Size(227, 40)
        '
        'SetWindSpeedToolStripMenuItem
        '
        Me.SetWindSpeedToolStripMenuItem.Name = "SetWindSpeedToolStripMenuItem"
        Me.SetWindSpeedToolStripMenuItem.Size = New System.Drawing.Size(226, 36)
        Me.SetWindSpeedToolStripMenuItem.Text = "Set wind speed"
        '
        'pnlDFES
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "pnlDFES"
        Me.Size = New System.Drawing.Size(1305, 958)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.tlpLeft.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.cmsWindSpeed.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpZones As TableLayoutPanel
    Friend WithEvents lblTSDZones As Label
    Friend WithEvents grpZones As GroupBox
    Friend WithEvents grpReportZones As GroupBox
    Friend WithEvents imgs As ImageList
    Friend WithEvents tvwZones As Controls.Tree.TreeViewAdv
    Friend WithEvents tvwReportZones As Controls.Tree.TreeViewAdv
    Friend WithEvents tcZones As Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon1 As Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox1 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcReport As Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon2 As Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox2 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents NodeTextBox3 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcMulti As Controls.Tree.TreeColumn
    Friend WithEvents tlpLeft As TableLayoutPanel
    Friend WithEvents grpOptions As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents chkWeather As CheckBox
    Friend WithEvents chkPSBP As CheckBox
    Friend WithEvents lblBuildngCat As Label
    Friend WithEvents cmbBuildingCat As ComboBox
    Friend WithEvents cbxDaybydayResults As CheckBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblFilter As Label
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents lblWeatherWarning As Label
    Friend WithEvents chkCeilingFans As CheckBox
    Friend WithEvents tcWindSpeed As Controls.Tree.TreeColumn
    Friend WithEvents NodeTextBox4 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents cmsWindSpeed As ContextMenuStrip
    Friend WithEvents SetWindSpeedToolStripMenuItem As ToolStripMenuItem
End Class
