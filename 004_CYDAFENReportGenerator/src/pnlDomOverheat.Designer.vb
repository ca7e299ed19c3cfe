<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class pnlDomOverheat
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlDomOverheat))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.tlpLeft = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcSystemType = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcRoomUse = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcWindSpeed = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeSystemType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeRoomUse = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeWindSpeed = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.lblRoomUse = New System.Windows.Forms.Label()
        Me.cmbRoomUse = New System.Windows.Forms.ComboBox()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.lblSystemType = New System.Windows.Forms.Label()
        Me.cmbSystemType = New System.Windows.Forms.ComboBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkCeilingFans = New System.Windows.Forms.CheckBox()
        Me.chkWeather = New System.Windows.Forms.CheckBox()
        Me.chkDaybydayResults = New System.Windows.Forms.CheckBox()
        Me.lblBuildngCat = New System.Windows.Forms.Label()
        Me.cmbBuildingCat = New System.Windows.Forms.ComboBox()
        Me.cmbTM59Version = New System.Windows.Forms.ComboBox()
        Me.lblVersion = New System.Windows.Forms.Label()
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
        Me.TableLayoutPanel3.SuspendLayout()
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
        Me.tlpZones.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 4
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 222.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.tlpZones.Size = New System.Drawing.Size(1340, 975)
        Me.tlpZones.TabIndex = 0
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = True
        Me.lblTSDZones.Location = New System.Drawing.Point(9, 98)
        Me.lblTSDZones.Margin = New System.Windows.Forms.Padding(9, 0, 6, 0)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(408, 25)
        Me.lblTSDZones.TabIndex = 0
        Me.lblTSDZones.Text = "Select which zones will be used for this report."
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tlpLeft)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(9, 286)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(9)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Padding = New System.Windows.Forms.Padding(6)
        Me.grpZones.Size = New System.Drawing.Size(652, 641)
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
        Me.tlpLeft.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpLeft.Name = "tlpLeft"
        Me.tlpLeft.RowCount = 2
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLeft.Size = New System.Drawing.Size(640, 607)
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
        Me.tvwZones.Margin = New System.Windows.Forms.Padding(6)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(628, 595)
        Me.tvwZones.TabIndex = 0
        Me.tvwZones.UseColumns = True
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
        Me.grpReportZones.Controls.Add(Me.TableLayoutPanel3)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(679, 286)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(9)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Padding = New System.Windows.Forms.Padding(6)
        Me.grpReportZones.Size = New System.Drawing.Size(652, 641)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.tvwReportZones, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblRoomUse, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cmbRoomUse, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.btnSet, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblSystemType, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.cmbSystemType, 1, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(6, 28)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(640, 607)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.Columns.Add(Me.tcSystemType)
        Me.tvwReportZones.Columns.Add(Me.tcRoomUse)
        Me.tvwReportZones.Columns.Add(Me.tcWindSpeed)
        Me.TableLayoutPanel3.SetColumnSpan(Me.tvwReportZones, 3)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(6, 6)
        Me.tvwReportZones.Margin = New System.Windows.Forms.Padding(6)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.NodeControls.Add(Me.nodeSystemType)
        Me.tvwReportZones.NodeControls.Add(Me.nodeRoomUse)
        Me.tvwReportZones.NodeControls.Add(Me.nodeWindSpeed)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(628, 485)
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
        'tcSystemType
        '
        Me.tcSystemType.Header = "SystemType"
        Me.tcSystemType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcSystemType.TooltipText = Nothing
        Me.tcSystemType.Width = 75
        '
        'tcRoomUse
        '
        Me.tcRoomUse.Header = "Room Use"
        Me.tcRoomUse.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcRoomUse.TooltipText = Nothing
        Me.tcRoomUse.Width = 125
        '
        'tcWindSpeed
        '
        Me.tcWindSpeed.Header = "Wind Speed"
        Me.tcWindSpeed.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcWindSpeed.TooltipText = Nothing
        Me.tcWindSpeed.Width = 120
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
        'nodeSystemType
        '
        Me.nodeSystemType.DataPropertyName = "SystemType"
        Me.nodeSystemType.EditEnabled = False
        Me.nodeSystemType.IncrementalSearchEnabled = True
        Me.nodeSystemType.LeftMargin = 3
        Me.nodeSystemType.ParentColumn = Me.tcSystemType
        '
        'nodeRoomUse
        '
        Me.nodeRoomUse.DataPropertyName = "RoomUse"
        Me.nodeRoomUse.IncrementalSearchEnabled = True
        Me.nodeRoomUse.LeftMargin = 3
        Me.nodeRoomUse.ParentColumn = Me.tcRoomUse
        '
        'nodeWindSpeed
        '
        Me.nodeWindSpeed.DataPropertyName = "WindOrFanSpeed"
        Me.nodeWindSpeed.IncrementalSearchEnabled = True
        Me.nodeWindSpeed.LeftMargin = 3
        Me.nodeWindSpeed.ParentColumn = Me.tcWindSpeed
        '
        'lblRoomUse
        '
        Me.lblRoomUse.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRoomUse.AutoSize = True
        Me.lblRoomUse.Location = New System.Drawing.Point(112, 512)
        Me.lblRoomUse.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblRoomUse.Name = "lblRoomUse"
        Me.lblRoomUse.Size = New System.Drawing.Size(109, 25)
        Me.lblRoomUse.TabIndex = 1
        Me.lblRoomUse.Text = "Room Use:"
        '
        'cmbRoomUse
        '
        Me.cmbRoomUse.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbRoomUse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRoomUse.FormattingEnabled = True
        Me.cmbRoomUse.Location = New System.Drawing.Point(233, 503)
        Me.cmbRoomUse.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbRoomUse.Name = "cmbRoomUse"
        Me.cmbRoomUse.Size = New System.Drawing.Size(263, 32)
        Me.cmbRoomUse.TabIndex = 2
        '
        'btnSet
        '
        Me.btnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSet.Location = New System.Drawing.Point(508, 531)
        Me.btnSet.Margin = New System.Windows.Forms.Padding(6)
        Me.btnSet.Name = "btnSet"
        Me.TableLayoutPanel3.SetRowSpan(Me.btnSet, 2)
        Me.btnSet.Size = New System.Drawing.Size(126, 42)
        Me.btnSet.TabIndex = 3
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'lblSystemType
        '
        Me.lblSystemType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSystemType.AutoSize = True
        Me.lblSystemType.Location = New System.Drawing.Point(87, 567)
        Me.lblSystemType.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblSystemType.Name = "lblSystemType"
        Me.lblSystemType.Size = New System.Drawing.Size(134, 25)
        Me.lblSystemType.TabIndex = 4
        Me.lblSystemType.Text = "System Type:"
        '
        'cmbSystemType
        '
        Me.cmbSystemType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbSystemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystemType.FormattingEnabled = True
        Me.cmbSystemType.Location = New System.Drawing.Point(233, 558)
        Me.cmbSystemType.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbSystemType.Name = "cmbSystemType"
        Me.cmbSystemType.Size = New System.Drawing.Size(263, 32)
        Me.cmbSystemType.TabIndex = 5
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(676, 6)
        Me.grpOptions.Margin = New System.Windows.Forms.Padding(6)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Padding = New System.Windows.Forms.Padding(6)
        Me.grpOptions.Size = New System.Drawing.Size(658, 210)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 192.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 198.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.chkCeilingFans, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkWeather, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDaybydayResults, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBuildngCat, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbBuildingCat, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbTM59Version, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVersion, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 28)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(646, 176)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'chkCeilingFans
        '
        Me.chkCeilingFans.AutoSize = True
        Me.chkCeilingFans.Location = New System.Drawing.Point(394, 4)
        Me.chkCeilingFans.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCeilingFans.Name = "chkCeilingFans"
        Me.chkCeilingFans.Size = New System.Drawing.Size(147, 29)
        Me.chkCeilingFans.TabIndex = 6
        Me.chkCeilingFans.Text = "Ceiling Fans"
        Me.chkCeilingFans.UseVisualStyleBackColor = True
        '
        'chkWeather
        '
        Me.chkWeather.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkWeather, 2)
        Me.chkWeather.Location = New System.Drawing.Point(6, 6)
        Me.chkWeather.Margin = New System.Windows.Forms.Padding(6)
        Me.chkWeather.Name = "chkWeather"
        Me.chkWeather.Size = New System.Drawing.Size(223, 29)
        Me.chkWeather.TabIndex = 0
        Me.chkWeather.Text = "Output Weather Data"
        Me.chkWeather.UseVisualStyleBackColor = True
        '
        'chkDaybydayResults
        '
        Me.chkDaybydayResults.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDaybydayResults, 3)
        Me.chkDaybydayResults.Location = New System.Drawing.Point(6, 50)
        Me.chkDaybydayResults.Margin = New System.Windows.Forms.Padding(6)
        Me.chkDaybydayResults.Name = "chkDaybydayResults"
        Me.chkDaybydayResults.Size = New System.Drawing.Size(369, 29)
        Me.chkDaybydayResults.TabIndex = 4
        Me.chkDaybydayResults.Text = "Day by Day Breakdown for Each Zone"
        Me.chkDaybydayResults.UseVisualStyleBackColor = True
        '
        'lblBuildngCat
        '
        Me.lblBuildngCat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBuildngCat.AutoSize = True
        Me.lblBuildngCat.Location = New System.Drawing.Point(6, 107)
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
        Me.cmbBuildingCat.Location = New System.Drawing.Point(198, 94)
        Me.cmbBuildingCat.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbBuildingCat.Name = "cmbBuildingCat"
        Me.cmbBuildingCat.Size = New System.Drawing.Size(424, 32)
        Me.cmbBuildingCat.TabIndex = 3
        '
        'cmbTM59Version
        '
        Me.cmbTM59Version.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbTM59Version.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTM59Version.FormattingEnabled = True
        Me.cmbTM59Version.Items.AddRange(New Object() {"2017", "2026"})
        Me.cmbTM59Version.Location = New System.Drawing.Point(198, 138)
        Me.cmbTM59Version.Margin = New System.Windows.Forms.Padding(6)
        Me.cmbTM59Version.Name = "cmbTM59Version"
        Me.cmbTM59Version.Size = New System.Drawing.Size(184, 32)
        Me.cmbTM59Version.TabIndex = 7
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(6, 151)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(142, 25)
        Me.lblVersion.TabIndex = 8
        Me.lblVersion.Text = "TM59 Version:"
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
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1328, 43)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(6, 16)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(6, 15, 6, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(253, 25)
        Me.lblFilter.TabIndex = 0
        Me.lblFilter.Text = "Filter Zones by Zone Name:"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(318, 6)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(6)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(1004, 29)
        Me.txtFilter.TabIndex = 1
        '
        'lblWeatherWarning
        '
        Me.lblWeatherWarning.AutoSize = True
        Me.lblWeatherWarning.Location = New System.Drawing.Point(6, 936)
        Me.lblWeatherWarning.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblWeatherWarning.Name = "lblWeatherWarning"
        Me.lblWeatherWarning.Size = New System.Drawing.Size(642, 39)
        Me.lblWeatherWarning.TabIndex = 5
        Me.lblWeatherWarning.Text = "*Please note that this report takes the weather data from the TBD file, not the T" & _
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
        'pnlDomOverheat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "pnlDomOverheat"
        Me.Size = New System.Drawing.Size(1340, 975)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.tlpLeft.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.grpOptions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.cmsWindSpeed.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpZones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTSDZones As System.Windows.Forms.Label
    Friend WithEvents grpZones As System.Windows.Forms.GroupBox
    Friend WithEvents grpReportZones As System.Windows.Forms.GroupBox
    Friend WithEvents imgs As System.Windows.Forms.ImageList
    Friend WithEvents tvwZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tvwReportZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tcZones As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon1 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox1 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcReport As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon2 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox2 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents nodeSystemType As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcSystemType As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents tlpLeft As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkWeather As System.Windows.Forms.CheckBox
    Friend WithEvents lblBuildngCat As System.Windows.Forms.Label
    Friend WithEvents cmbBuildingCat As System.Windows.Forms.ComboBox
    Friend WithEvents chkDaybydayResults As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblWeatherWarning As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblRoomUse As System.Windows.Forms.Label
    Friend WithEvents cmbRoomUse As System.Windows.Forms.ComboBox
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents lblSystemType As System.Windows.Forms.Label
    Friend WithEvents cmbSystemType As System.Windows.Forms.ComboBox
    Friend WithEvents tcRoomUse As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodeRoomUse As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents chkCeilingFans As System.Windows.Forms.CheckBox
    Friend WithEvents cmsWindSpeed As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetWindSpeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tcWindSpeed As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodeWindSpeed As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents cmbTM59Version As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
End Class
