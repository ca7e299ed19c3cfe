<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlBB101_2016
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlBB101_2016))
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
        Me.tcSpaceType = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.nodeText = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeSystemType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeSpaceType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.cmbSystemType = New System.Windows.Forms.ComboBox()
        Me.btnSet = New System.Windows.Forms.Button()
        Me.lblSystemType = New System.Windows.Forms.Label()
        Me.lblSpaceType = New System.Windows.Forms.Label()
        Me.cmbSpaceType = New System.Windows.Forms.ComboBox()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblBuildngCat = New System.Windows.Forms.Label()
        Me.chkDaybydayResults = New System.Windows.Forms.CheckBox()
        Me.chkWeather = New System.Windows.Forms.CheckBox()
        Me.cmbBuildingCat = New System.Windows.Forms.ComboBox()
        Me.chkOverheating = New System.Windows.Forms.CheckBox()
        Me.chkPollutant = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblWeatherWarning = New System.Windows.Forms.Label()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.tlpLeft.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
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
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 4
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpZones.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.TabIndex = 0
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = True
        Me.lblTSDZones.Location = New System.Drawing.Point(5, 53)
        Me.lblTSDZones.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(224, 13)
        Me.lblTSDZones.TabIndex = 0
        Me.lblTSDZones.Text = "Select which zones will be used for this report."
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tlpLeft)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(5, 155)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Size = New System.Drawing.Size(346, 339)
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
        Me.tlpLeft.Location = New System.Drawing.Point(3, 16)
        Me.tlpLeft.Name = "tlpLeft"
        Me.tlpLeft.RowCount = 2
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpLeft.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLeft.Size = New System.Drawing.Size(340, 320)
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
        Me.tvwZones.Location = New System.Drawing.Point(3, 3)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(334, 314)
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
        Me.grpReportZones.Location = New System.Drawing.Point(361, 155)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Size = New System.Drawing.Size(346, 339)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 175.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.tvwReportZones, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmbSystemType, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.btnSet, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblSystemType, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblSpaceType, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.cmbSpaceType, 1, 2)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(340, 320)
        Me.TableLayoutPanel3.TabIndex = 1
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.Columns.Add(Me.tcSystemType)
        Me.tvwReportZones.Columns.Add(Me.tcSpaceType)
        Me.TableLayoutPanel3.SetColumnSpan(Me.tvwReportZones, 3)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(3, 3)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.nodeText)
        Me.tvwReportZones.NodeControls.Add(Me.nodeSystemType)
        Me.tvwReportZones.NodeControls.Add(Me.nodeSpaceType)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(334, 254)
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
        Me.tcSystemType.Header = "System Type"
        Me.tcSystemType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcSystemType.TooltipText = Nothing
        Me.tcSystemType.Width = 180
        '
        'tcSpaceType
        '
        Me.tcSpaceType.Header = "Space Type"
        Me.tcSpaceType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcSpaceType.TooltipText = Nothing
        Me.tcSpaceType.Width = 180
        '
        'NodeIcon2
        '
        Me.NodeIcon2.DataPropertyName = "Image"
        Me.NodeIcon2.LeftMargin = 1
        Me.NodeIcon2.ParentColumn = Me.tcReport
        '
        'nodeText
        '
        Me.nodeText.DataPropertyName = "Text"
        Me.nodeText.EditEnabled = False
        Me.nodeText.IncrementalSearchEnabled = True
        Me.nodeText.LeftMargin = 3
        Me.nodeText.ParentColumn = Me.tcReport
        '
        'nodeSystemType
        '
        Me.nodeSystemType.DataPropertyName = "SystemType"
        Me.nodeSystemType.EditEnabled = False
        Me.nodeSystemType.IncrementalSearchEnabled = True
        Me.nodeSystemType.LeftMargin = 3
        Me.nodeSystemType.ParentColumn = Me.tcSystemType
        '
        'nodeSpaceType
        '
        Me.nodeSpaceType.DataPropertyName = "SpaceType"
        Me.nodeSpaceType.IncrementalSearchEnabled = True
        Me.nodeSpaceType.LeftMargin = 3
        Me.nodeSpaceType.ParentColumn = Me.tcSpaceType
        '
        'cmbSystemType
        '
        Me.cmbSystemType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbSystemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystemType.FormattingEnabled = True
        Me.cmbSystemType.Location = New System.Drawing.Point(93, 263)
        Me.cmbSystemType.Name = "cmbSystemType"
        Me.cmbSystemType.Size = New System.Drawing.Size(169, 21)
        Me.cmbSystemType.TabIndex = 1
        '
        'btnSet
        '
        Me.btnSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSet.Location = New System.Drawing.Point(268, 278)
        Me.btnSet.Name = "btnSet"
        Me.TableLayoutPanel3.SetRowSpan(Me.btnSet, 2)
        Me.btnSet.Size = New System.Drawing.Size(69, 23)
        Me.btnSet.TabIndex = 2
        Me.btnSet.Text = "Set"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'lblSystemType
        '
        Me.lblSystemType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSystemType.AutoSize = True
        Me.lblSystemType.Location = New System.Drawing.Point(16, 268)
        Me.lblSystemType.Name = "lblSystemType"
        Me.lblSystemType.Size = New System.Drawing.Size(71, 13)
        Me.lblSystemType.TabIndex = 3
        Me.lblSystemType.Text = "System Type:"
        '
        'lblSpaceType
        '
        Me.lblSpaceType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSpaceType.AutoSize = True
        Me.lblSpaceType.Location = New System.Drawing.Point(19, 298)
        Me.lblSpaceType.Name = "lblSpaceType"
        Me.lblSpaceType.Size = New System.Drawing.Size(68, 13)
        Me.lblSpaceType.TabIndex = 4
        Me.lblSpaceType.Text = "Space Type:"
        '
        'cmbSpaceType
        '
        Me.cmbSpaceType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbSpaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSpaceType.FormattingEnabled = True
        Me.cmbSpaceType.Location = New System.Drawing.Point(93, 293)
        Me.cmbSpaceType.Name = "cmbSpaceType"
        Me.cmbSpaceType.Size = New System.Drawing.Size(169, 21)
        Me.cmbSpaceType.TabIndex = 5
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(359, 3)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(350, 114)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblBuildngCat, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkDaybydayResults, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.chkWeather, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbBuildingCat, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkOverheating, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkPollutant, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(344, 95)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblBuildngCat
        '
        Me.lblBuildngCat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblBuildngCat.AutoSize = True
        Me.lblBuildngCat.Location = New System.Drawing.Point(3, 82)
        Me.lblBuildngCat.Name = "lblBuildngCat"
        Me.lblBuildngCat.Size = New System.Drawing.Size(92, 13)
        Me.lblBuildngCat.TabIndex = 2
        Me.lblBuildngCat.Text = "Building Category:"
        '
        'chkDaybydayResults
        '
        Me.chkDaybydayResults.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkDaybydayResults, 3)
        Me.chkDaybydayResults.Location = New System.Drawing.Point(3, 49)
        Me.chkDaybydayResults.Name = "chkDaybydayResults"
        Me.chkDaybydayResults.Size = New System.Drawing.Size(209, 17)
        Me.chkDaybydayResults.TabIndex = 4
        Me.chkDaybydayResults.Text = "Day by Day Breakdown for Each Zone"
        Me.chkDaybydayResults.UseVisualStyleBackColor = True
        '
        'chkWeather
        '
        Me.chkWeather.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkWeather, 3)
        Me.chkWeather.Location = New System.Drawing.Point(3, 26)
        Me.chkWeather.Name = "chkWeather"
        Me.chkWeather.Size = New System.Drawing.Size(128, 17)
        Me.chkWeather.TabIndex = 0
        Me.chkWeather.Text = "Output Weather Data"
        Me.chkWeather.UseVisualStyleBackColor = True
        '
        'cmbBuildingCat
        '
        Me.cmbBuildingCat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbBuildingCat, 2)
        Me.cmbBuildingCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBuildingCat.FormattingEnabled = True
        Me.cmbBuildingCat.Location = New System.Drawing.Point(108, 72)
        Me.cmbBuildingCat.Name = "cmbBuildingCat"
        Me.cmbBuildingCat.Size = New System.Drawing.Size(233, 21)
        Me.cmbBuildingCat.TabIndex = 3
        '
        'chkOverheating
        '
        Me.chkOverheating.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkOverheating, 2)
        Me.chkOverheating.Location = New System.Drawing.Point(3, 3)
        Me.chkOverheating.Name = "chkOverheating"
        Me.chkOverheating.Size = New System.Drawing.Size(157, 17)
        Me.chkOverheating.TabIndex = 6
        Me.chkOverheating.Text = "Output Overheating Results"
        Me.chkOverheating.UseVisualStyleBackColor = True
        '
        'chkPollutant
        '
        Me.chkPollutant.AutoSize = True
        Me.chkPollutant.Location = New System.Drawing.Point(208, 3)
        Me.chkPollutant.Name = "chkPollutant"
        Me.chkPollutant.Size = New System.Drawing.Size(133, 17)
        Me.chkPollutant.TabIndex = 5
        Me.chkPollutant.Text = "Output Pollutant Results"
        Me.chkPollutant.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 123)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(706, 24)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(3, 9)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(138, 13)
        Me.lblFilter.TabIndex = 0
        Me.lblFilter.Text = "Filter Zones by Zone Name:"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(173, 3)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(530, 20)
        Me.txtFilter.TabIndex = 1
        '
        'lblWeatherWarning
        '
        Me.lblWeatherWarning.AutoSize = True
        Me.lblWeatherWarning.Location = New System.Drawing.Point(3, 499)
        Me.lblWeatherWarning.Name = "lblWeatherWarning"
        Me.lblWeatherWarning.Size = New System.Drawing.Size(337, 20)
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
        'pnlBB101_2016
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Name = "pnlBB101_2016"
        Me.Size = New System.Drawing.Size(712, 519)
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
    Friend WithEvents nodeText As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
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
    Friend WithEvents cmbSystemType As System.Windows.Forms.ComboBox
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents lblSystemType As System.Windows.Forms.Label
    Friend WithEvents chkOverheating As System.Windows.Forms.CheckBox
    Friend WithEvents chkPollutant As System.Windows.Forms.CheckBox
    Friend WithEvents lblSpaceType As System.Windows.Forms.Label
    Friend WithEvents cmbSpaceType As System.Windows.Forms.ComboBox
    Friend WithEvents tcSpaceType As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodeSpaceType As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
End Class
