<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTPDFrequency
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpComponents = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbResults = New System.Windows.Forms.ListBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.btnSelectNone = New System.Windows.Forms.Button()
        Me.btnDynamicSelect = New System.Windows.Forms.Button()
        Me.btnExpand = New System.Windows.Forms.Button()
        Me.btnCollapseAll = New System.Windows.Forms.Button()
        Me.gbComponents = New System.Windows.Forms.GroupBox()
        Me.tvComponents = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcName = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ncSelected = New CYDAFEN.Controls.Tree.NodeControls.NodeCheckBox()
        Me.ndName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.tpOptions = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbConnectedZone = New System.Windows.Forms.RadioButton()
        Me.rbTBDSchedules = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvDayTypes = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcDayType = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcSchedule = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.nodeDayType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodeSchedule = New CYDAFEN.Controls.Tree.NodeControls.NodeComboBox()
        Me.btnEditSchedules = New System.Windows.Forms.Button()
        Me.gbZoneOptions = New System.Windows.Forms.GroupBox()
        Me.lbConnectedZoneDesc = New System.Windows.Forms.Label()
        Me.cbZoneOption = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbEndDay = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbStartDay = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbNoGroup = New System.Windows.Forms.RadioButton()
        Me.lblGroupingDescription = New System.Windows.Forms.Label()
        Me.rbMaximum = New System.Windows.Forms.RadioButton()
        Me.rbMinimum = New System.Windows.Forms.RadioButton()
        Me.rbAverage = New System.Windows.Forms.RadioButton()
        Me.rbPerComponent = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ckbxOutputPeakData = New System.Windows.Forms.CheckBox()
        Me.cbComparison = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbFrequencyType = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tbBand = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbEnd = New System.Windows.Forms.TextBox()
        Me.tbStart = New System.Windows.Forms.TextBox()
        Me.lbEndValue = New System.Windows.Forms.Label()
        Me.lbStartValue = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.TabControl1.SuspendLayout()
        Me.tpComponents.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.gbComponents.SuspendLayout()
        Me.tpOptions.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.gbZoneOptions.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpComponents)
        Me.TabControl1.Controls.Add(Me.tpOptions)
        Me.TabControl1.Location = New System.Drawing.Point(2, 2)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(845, 574)
        Me.TabControl1.TabIndex = 0
        '
        'tpComponents
        '
        Me.tpComponents.Controls.Add(Me.TableLayoutPanel1)
        Me.tpComponents.Location = New System.Drawing.Point(4, 22)
        Me.tpComponents.Margin = New System.Windows.Forms.Padding(2)
        Me.tpComponents.Name = "tpComponents"
        Me.tpComponents.Padding = New System.Windows.Forms.Padding(2)
        Me.tpComponents.Size = New System.Drawing.Size(837, 548)
        Me.tpComponents.TabIndex = 0
        Me.tpComponents.Text = "Components"
        Me.tpComponents.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbComponents, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 2)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(832, 553)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lbResults)
        Me.GroupBox2.Location = New System.Drawing.Point(418, 2)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(412, 509)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Available Results"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(5, 446)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(403, 40)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Results are only listed above if they are available for all of the selected compo" & _
    "nents."
        '
        'lbResults
        '
        Me.lbResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbResults.FormattingEnabled = True
        Me.lbResults.Location = New System.Drawing.Point(3, 16)
        Me.lbResults.Margin = New System.Windows.Forms.Padding(2)
        Me.lbResults.Name = "lbResults"
        Me.lbResults.Size = New System.Drawing.Size(405, 394)
        Me.lbResults.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 516)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(410, 34)
        Me.FlowLayoutPanel1.TabIndex = 2
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSelectAll)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnSelectNone)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnDynamicSelect)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnExpand)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnCollapseAll)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(468, 28)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Location = New System.Drawing.Point(3, 3)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectAll.TabIndex = 3
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Location = New System.Drawing.Point(84, 3)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(75, 23)
        Me.btnSelectNone.TabIndex = 4
        Me.btnSelectNone.Text = "Select None"
        Me.btnSelectNone.UseVisualStyleBackColor = True
        '
        'btnDynamicSelect
        '
        Me.btnDynamicSelect.Location = New System.Drawing.Point(165, 3)
        Me.btnDynamicSelect.Name = "btnDynamicSelect"
        Me.btnDynamicSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnDynamicSelect.TabIndex = 5
        Me.btnDynamicSelect.Text = "Select Type"
        Me.btnDynamicSelect.UseVisualStyleBackColor = True
        '
        'btnExpand
        '
        Me.btnExpand.Location = New System.Drawing.Point(246, 3)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(75, 23)
        Me.btnExpand.TabIndex = 6
        Me.btnExpand.Text = "Expand All"
        Me.btnExpand.UseVisualStyleBackColor = True
        '
        'btnCollapseAll
        '
        Me.btnCollapseAll.Location = New System.Drawing.Point(327, 3)
        Me.btnCollapseAll.Name = "btnCollapseAll"
        Me.btnCollapseAll.Size = New System.Drawing.Size(75, 23)
        Me.btnCollapseAll.TabIndex = 7
        Me.btnCollapseAll.Text = "Collapse All"
        Me.btnCollapseAll.UseVisualStyleBackColor = True
        '
        'gbComponents
        '
        Me.gbComponents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbComponents.Controls.Add(Me.tvComponents)
        Me.gbComponents.Location = New System.Drawing.Point(2, 2)
        Me.gbComponents.Margin = New System.Windows.Forms.Padding(2)
        Me.gbComponents.Name = "gbComponents"
        Me.gbComponents.Padding = New System.Windows.Forms.Padding(2)
        Me.gbComponents.Size = New System.Drawing.Size(412, 509)
        Me.gbComponents.TabIndex = 0
        Me.gbComponents.TabStop = False
        Me.gbComponents.Text = "Selected Components"
        '
        'tvComponents
        '
        Me.tvComponents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvComponents.BackColor = System.Drawing.SystemColors.Window
        Me.tvComponents.Columns.Add(Me.tcName)
        Me.tvComponents.DefaultToolTipProvider = Nothing
        Me.tvComponents.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvComponents.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvComponents.Location = New System.Drawing.Point(4, 16)
        Me.tvComponents.Margin = New System.Windows.Forms.Padding(2)
        Me.tvComponents.Model = Nothing
        Me.tvComponents.Name = "tvComponents"
        Me.tvComponents.NodeControls.Add(Me.ncSelected)
        Me.tvComponents.NodeControls.Add(Me.ndName)
        Me.tvComponents.SelectedNode = Nothing
        Me.tvComponents.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvComponents.Size = New System.Drawing.Size(387, 472)
        Me.tvComponents.TabIndex = 0
        '
        'tcName
        '
        Me.tcName.Header = ""
        Me.tcName.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcName.TooltipText = Nothing
        Me.tcName.Width = 300
        '
        'ncSelected
        '
        Me.ncSelected.DataPropertyName = "Selected"
        Me.ncSelected.LeftMargin = 0
        Me.ncSelected.ParentColumn = Me.tcName
        '
        'ndName
        '
        Me.ndName.DataPropertyName = "Name"
        Me.ndName.IncrementalSearchEnabled = True
        Me.ndName.LeftMargin = 3
        Me.ndName.ParentColumn = Me.tcName
        '
        'tpOptions
        '
        Me.tpOptions.Controls.Add(Me.GroupBox4)
        Me.tpOptions.Controls.Add(Me.GroupBox3)
        Me.tpOptions.Controls.Add(Me.GroupBox1)
        Me.tpOptions.Location = New System.Drawing.Point(4, 22)
        Me.tpOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.tpOptions.Name = "tpOptions"
        Me.tpOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.tpOptions.Size = New System.Drawing.Size(837, 548)
        Me.tpOptions.TabIndex = 1
        Me.tpOptions.Text = "Options"
        Me.tpOptions.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.rbConnectedZone)
        Me.GroupBox4.Controls.Add(Me.rbTBDSchedules)
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox4.Controls.Add(Me.tbEndDay)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.tbStartDay)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 272)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(828, 273)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Time Period"
        '
        'rbConnectedZone
        '
        Me.rbConnectedZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbConnectedZone.AutoSize = True
        Me.rbConnectedZone.Location = New System.Drawing.Point(516, 21)
        Me.rbConnectedZone.Name = "rbConnectedZone"
        Me.rbConnectedZone.Size = New System.Drawing.Size(105, 17)
        Me.rbConnectedZone.TabIndex = 7
        Me.rbConnectedZone.Text = "Connected Zone"
        Me.rbConnectedZone.UseVisualStyleBackColor = True
        '
        'rbTBDSchedules
        '
        Me.rbTBDSchedules.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rbTBDSchedules.AutoSize = True
        Me.rbTBDSchedules.Checked = True
        Me.rbTBDSchedules.Location = New System.Drawing.Point(414, 21)
        Me.rbTBDSchedules.Name = "rbTBDSchedules"
        Me.rbTBDSchedules.Size = New System.Drawing.Size(100, 17)
        Me.rbTBDSchedules.TabIndex = 6
        Me.rbTBDSchedules.TabStop = True
        Me.rbTBDSchedules.Text = "TBD Schedules"
        Me.rbTBDSchedules.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.tvDayTypes, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.btnEditSchedules, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.gbZoneOptions, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(9, 45)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(813, 222)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'tvDayTypes
        '
        Me.tvDayTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvDayTypes.BackColor = System.Drawing.SystemColors.Window
        Me.tvDayTypes.Columns.Add(Me.tcDayType)
        Me.tvDayTypes.Columns.Add(Me.tcSchedule)
        Me.tvDayTypes.DefaultToolTipProvider = Nothing
        Me.tvDayTypes.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvDayTypes.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvDayTypes.Location = New System.Drawing.Point(3, 3)
        Me.tvDayTypes.Model = Nothing
        Me.tvDayTypes.Name = "tvDayTypes"
        Me.tvDayTypes.NodeControls.Add(Me.nodeDayType)
        Me.tvDayTypes.NodeControls.Add(Me.nodeSchedule)
        Me.tvDayTypes.SelectedNode = Nothing
        Me.tvDayTypes.Size = New System.Drawing.Size(400, 190)
        Me.tvDayTypes.TabIndex = 0
        Me.tvDayTypes.Text = "TreeViewAdv1"
        Me.tvDayTypes.UseColumns = True
        '
        'tcDayType
        '
        Me.tcDayType.Header = "Day Type"
        Me.tcDayType.MinColumnWidth = 80
        Me.tcDayType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcDayType.TooltipText = Nothing
        Me.tcDayType.Width = 150
        '
        'tcSchedule
        '
        Me.tcSchedule.Header = "Schedule"
        Me.tcSchedule.MinColumnWidth = 150
        Me.tcSchedule.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcSchedule.TooltipText = Nothing
        Me.tcSchedule.Width = 150
        '
        'nodeDayType
        '
        Me.nodeDayType.DataPropertyName = "DayType"
        Me.nodeDayType.IncrementalSearchEnabled = True
        Me.nodeDayType.LeftMargin = 3
        Me.nodeDayType.ParentColumn = Me.tcDayType
        '
        'nodeSchedule
        '
        Me.nodeSchedule.DataPropertyName = "Schedule"
        Me.nodeSchedule.IncrementalSearchEnabled = True
        Me.nodeSchedule.LeftMargin = 3
        Me.nodeSchedule.ParentColumn = Me.tcSchedule
        '
        'btnEditSchedules
        '
        Me.btnEditSchedules.Location = New System.Drawing.Point(3, 199)
        Me.btnEditSchedules.Name = "btnEditSchedules"
        Me.btnEditSchedules.Size = New System.Drawing.Size(107, 20)
        Me.btnEditSchedules.TabIndex = 1
        Me.btnEditSchedules.Text = "Edit Schedules"
        Me.btnEditSchedules.UseVisualStyleBackColor = True
        '
        'gbZoneOptions
        '
        Me.gbZoneOptions.Controls.Add(Me.lbConnectedZoneDesc)
        Me.gbZoneOptions.Controls.Add(Me.cbZoneOption)
        Me.gbZoneOptions.Controls.Add(Me.Label5)
        Me.gbZoneOptions.Enabled = False
        Me.gbZoneOptions.Location = New System.Drawing.Point(408, 2)
        Me.gbZoneOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.gbZoneOptions.Name = "gbZoneOptions"
        Me.gbZoneOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.gbZoneOptions.Size = New System.Drawing.Size(402, 185)
        Me.gbZoneOptions.TabIndex = 2
        Me.gbZoneOptions.TabStop = False
        Me.gbZoneOptions.Text = "Connected Zone Options"
        '
        'lbConnectedZoneDesc
        '
        Me.lbConnectedZoneDesc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbConnectedZoneDesc.Location = New System.Drawing.Point(12, 52)
        Me.lbConnectedZoneDesc.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbConnectedZoneDesc.Name = "lbConnectedZoneDesc"
        Me.lbConnectedZoneDesc.Size = New System.Drawing.Size(385, 123)
        Me.lbConnectedZoneDesc.TabIndex = 14
        Me.lbConnectedZoneDesc.Text = "None Selected"
        '
        'cbZoneOption
        '
        Me.cbZoneOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbZoneOption.FormattingEnabled = True
        Me.cbZoneOption.Location = New System.Drawing.Point(82, 18)
        Me.cbZoneOption.Name = "cbZoneOption"
        Me.cbZoneOption.Size = New System.Drawing.Size(315, 21)
        Me.cbZoneOption.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Schedule:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbEndDay
        '
        Me.tbEndDay.Location = New System.Drawing.Point(273, 20)
        Me.tbEndDay.Name = "tbEndDay"
        Me.tbEndDay.Size = New System.Drawing.Size(90, 20)
        Me.tbEndDay.TabIndex = 4
        Me.tbEndDay.Text = "365"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(203, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "End Day"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbStartDay
        '
        Me.tbStartDay.Location = New System.Drawing.Point(104, 20)
        Me.tbStartDay.Name = "tbStartDay"
        Me.tbStartDay.Size = New System.Drawing.Size(90, 20)
        Me.tbStartDay.TabIndex = 4
        Me.tbStartDay.Text = "1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(34, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Start Day"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.rbNoGroup)
        Me.GroupBox3.Controls.Add(Me.lblGroupingDescription)
        Me.GroupBox3.Controls.Add(Me.rbMaximum)
        Me.GroupBox3.Controls.Add(Me.rbMinimum)
        Me.GroupBox3.Controls.Add(Me.rbAverage)
        Me.GroupBox3.Controls.Add(Me.rbPerComponent)
        Me.GroupBox3.Location = New System.Drawing.Point(5, 117)
        Me.GroupBox3.MinimumSize = New System.Drawing.Size(753, 131)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(829, 149)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Grouping Options"
        '
        'rbNoGroup
        '
        Me.rbNoGroup.AutoSize = True
        Me.rbNoGroup.Checked = True
        Me.rbNoGroup.Location = New System.Drawing.Point(22, 19)
        Me.rbNoGroup.Name = "rbNoGroup"
        Me.rbNoGroup.Size = New System.Drawing.Size(85, 17)
        Me.rbNoGroup.TabIndex = 5
        Me.rbNoGroup.TabStop = True
        Me.rbNoGroup.Text = "No Grouping"
        Me.rbNoGroup.UseVisualStyleBackColor = True
        '
        'lblGroupingDescription
        '
        Me.lblGroupingDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGroupingDescription.Location = New System.Drawing.Point(194, 31)
        Me.lblGroupingDescription.Name = "lblGroupingDescription"
        Me.lblGroupingDescription.Size = New System.Drawing.Size(577, 97)
        Me.lblGroupingDescription.TabIndex = 4
        Me.lblGroupingDescription.Text = "If multiple components are selected, the results for each component will be place" & _
    "d into bins. This means if there are two components, 2x8760 results will be sorte" & _
    "d into bins."
        '
        'rbMaximum
        '
        Me.rbMaximum.AutoSize = True
        Me.rbMaximum.Location = New System.Drawing.Point(22, 114)
        Me.rbMaximum.Name = "rbMaximum"
        Me.rbMaximum.Size = New System.Drawing.Size(69, 17)
        Me.rbMaximum.TabIndex = 3
        Me.rbMaximum.Text = "Maximum"
        Me.rbMaximum.UseVisualStyleBackColor = True
        '
        'rbMinimum
        '
        Me.rbMinimum.AutoSize = True
        Me.rbMinimum.Location = New System.Drawing.Point(22, 91)
        Me.rbMinimum.Name = "rbMinimum"
        Me.rbMinimum.Size = New System.Drawing.Size(66, 17)
        Me.rbMinimum.TabIndex = 2
        Me.rbMinimum.Text = "Minimum"
        Me.rbMinimum.UseVisualStyleBackColor = True
        '
        'rbAverage
        '
        Me.rbAverage.AutoSize = True
        Me.rbAverage.Location = New System.Drawing.Point(22, 68)
        Me.rbAverage.Name = "rbAverage"
        Me.rbAverage.Size = New System.Drawing.Size(65, 17)
        Me.rbAverage.TabIndex = 1
        Me.rbAverage.Text = "Average"
        Me.rbAverage.UseVisualStyleBackColor = True
        '
        'rbPerComponent
        '
        Me.rbPerComponent.AutoSize = True
        Me.rbPerComponent.Location = New System.Drawing.Point(22, 45)
        Me.rbPerComponent.Name = "rbPerComponent"
        Me.rbPerComponent.Size = New System.Drawing.Size(98, 17)
        Me.rbPerComponent.TabIndex = 0
        Me.rbPerComponent.Text = "Per Component"
        Me.rbPerComponent.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ckbxOutputPeakData)
        Me.GroupBox1.Controls.Add(Me.cbComparison)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cbFrequencyType)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tbBand)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbEnd)
        Me.GroupBox1.Controls.Add(Me.tbStart)
        Me.GroupBox1.Controls.Add(Me.lbEndValue)
        Me.GroupBox1.Controls.Add(Me.lbStartValue)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(829, 110)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'ckbxOutputPeakData
        '
        Me.ckbxOutputPeakData.AutoSize = True
        Me.ckbxOutputPeakData.Location = New System.Drawing.Point(10, 85)
        Me.ckbxOutputPeakData.Name = "ckbxOutputPeakData"
        Me.ckbxOutputPeakData.Size = New System.Drawing.Size(112, 17)
        Me.ckbxOutputPeakData.TabIndex = 12
        Me.ckbxOutputPeakData.Text = "Output Peak Data"
        Me.ckbxOutputPeakData.UseVisualStyleBackColor = True
        '
        'cbComparison
        '
        Me.cbComparison.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComparison.FormattingEnabled = True
        Me.cbComparison.Location = New System.Drawing.Point(105, 52)
        Me.cbComparison.Name = "cbComparison"
        Me.cbComparison.Size = New System.Drawing.Size(383, 21)
        Me.cbComparison.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(7, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Comparison Type:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbFrequencyType
        '
        Me.cbFrequencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFrequencyType.FormattingEnabled = True
        Me.cbFrequencyType.Location = New System.Drawing.Point(105, 19)
        Me.cbFrequencyType.Name = "cbFrequencyType"
        Me.cbFrequencyType.Size = New System.Drawing.Size(383, 21)
        Me.cbFrequencyType.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(7, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Frequency Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbBand
        '
        Me.tbBand.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbBand.Location = New System.Drawing.Point(733, 74)
        Me.tbBand.Name = "tbBand"
        Me.tbBand.Size = New System.Drawing.Size(90, 20)
        Me.tbBand.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(633, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Band:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbEnd
        '
        Me.tbEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbEnd.Location = New System.Drawing.Point(733, 48)
        Me.tbEnd.Name = "tbEnd"
        Me.tbEnd.Size = New System.Drawing.Size(90, 20)
        Me.tbEnd.TabIndex = 3
        '
        'tbStart
        '
        Me.tbStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbStart.Location = New System.Drawing.Point(733, 22)
        Me.tbStart.Name = "tbStart"
        Me.tbStart.Size = New System.Drawing.Size(90, 20)
        Me.tbStart.TabIndex = 2
        '
        'lbEndValue
        '
        Me.lbEndValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEndValue.Location = New System.Drawing.Point(633, 51)
        Me.lbEndValue.Name = "lbEndValue"
        Me.lbEndValue.Size = New System.Drawing.Size(95, 13)
        Me.lbEndValue.TabIndex = 1
        Me.lbEndValue.Text = "End:"
        Me.lbEndValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbStartValue
        '
        Me.lbStartValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbStartValue.Location = New System.Drawing.Point(628, 20)
        Me.lbStartValue.Name = "lbStartValue"
        Me.lbStartValue.Size = New System.Drawing.Size(100, 23)
        Me.lbStartValue.TabIndex = 0
        Me.lbStartValue.Text = "Start:"
        Me.lbStartValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BackgroundWorker1
        '
        '
        'pnlTPDFrequency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "pnlTPDFrequency"
        Me.Size = New System.Drawing.Size(850, 592)
        Me.TabControl1.ResumeLayout(False)
        Me.tpComponents.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.gbComponents.ResumeLayout(False)
        Me.tpOptions.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.gbZoneOptions.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpComponents As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbResults As System.Windows.Forms.ListBox
    Friend WithEvents gbComponents As System.Windows.Forms.GroupBox
    Friend WithEvents tvComponents As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tpOptions As System.Windows.Forms.TabPage
    Friend WithEvents tcName As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents ndName As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents ncSelected As CYDAFEN.Controls.Tree.NodeControls.NodeCheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnSelectNone As System.Windows.Forms.Button
    Friend WithEvents btnDynamicSelect As System.Windows.Forms.Button
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Friend WithEvents btnCollapseAll As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbEndValue As System.Windows.Forms.Label
    Friend WithEvents lbStartValue As System.Windows.Forms.Label
    Friend WithEvents tbEnd As System.Windows.Forms.TextBox
    Friend WithEvents tbStart As System.Windows.Forms.TextBox
    Friend WithEvents tbBand As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbComparison As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbFrequencyType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ckbxOutputPeakData As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAverage As System.Windows.Forms.RadioButton
    Friend WithEvents rbPerComponent As System.Windows.Forms.RadioButton
    Friend WithEvents lblGroupingDescription As System.Windows.Forms.Label
    Friend WithEvents rbMaximum As System.Windows.Forms.RadioButton
    Friend WithEvents rbMinimum As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents tbEndDay As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbStartDay As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents rbConnectedZone As System.Windows.Forms.RadioButton
    Friend WithEvents rbTBDSchedules As System.Windows.Forms.RadioButton
    Friend WithEvents tvDayTypes As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tcDayType As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents tcSchedule As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodeDayType As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents nodeSchedule As CYDAFEN.Controls.Tree.NodeControls.NodeComboBox
    Friend WithEvents btnEditSchedules As System.Windows.Forms.Button
    Friend WithEvents gbZoneOptions As System.Windows.Forms.GroupBox
    Friend WithEvents lbConnectedZoneDesc As System.Windows.Forms.Label
    Friend WithEvents cbZoneOption As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents rbNoGroup As System.Windows.Forms.RadioButton
End Class
