<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTSDFrequency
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlTSDFrequency))
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.tcOptions = New System.Windows.Forms.TabControl()
        Me.tpZones = New System.Windows.Forms.TabPage()
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.tpSetup = New System.Windows.Forms.TabPage()
        Me.tlpSetup = New System.Windows.Forms.TableLayoutPanel()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPar = New System.Windows.Forms.Label()
        Me.lblFreqType = New System.Windows.Forms.Label()
        Me.lblCompType = New System.Windows.Forms.Label()
        Me.cmbFreqType = New System.Windows.Forms.ComboBox()
        Me.cmbCompType = New System.Windows.Forms.ComboBox()
        Me.cmbParameter = New System.Windows.Forms.ComboBox()
        Me.txtX = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.txtBand = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.txtEnd = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.txtStart = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.lblX = New System.Windows.Forms.Label()
        Me.lblBand = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.tlpChks = New System.Windows.Forms.TableLayoutPanel()
        Me.chkMonthly = New System.Windows.Forms.CheckBox()
        Me.chkExternal = New System.Windows.Forms.CheckBox()
        Me.chkPeak = New System.Windows.Forms.CheckBox()
        Me.chkDiff = New System.Windows.Forms.CheckBox()
        Me.grpPeriod = New System.Windows.Forms.GroupBox()
        Me.tlpTime = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpDays = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStartDay = New System.Windows.Forms.Label()
        Me.lblEndDay = New System.Windows.Forms.Label()
        Me.txtStartDay = New System.Windows.Forms.TextBox()
        Me.txtEndDay = New System.Windows.Forms.TextBox()
        Me.tvwDayTypes = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcDayType = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcAppliedSched = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.nodDayType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.nodAppliedSched = New CYDAFEN.Controls.Tree.NodeControls.NodeComboBox()
        Me.grpEdit = New System.Windows.Forms.GroupBox()
        Me.tlpEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSchedDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbSelectedSched = New System.Windows.Forms.ComboBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.lblSchName = New System.Windows.Forms.Label()
        Me.lblSchDesc = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.txtSchName = New System.Windows.Forms.TextBox()
        Me.txtSchDesc = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwSched = New System.Windows.Forms.ListView()
        Me.colSchHour = New System.Windows.Forms.ColumnHeader()
        Me.colSchSet = New System.Windows.Forms.ColumnHeader()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpMain.SuspendLayout()
        Me.tcOptions.SuspendLayout()
        Me.tpZones.SuspendLayout()
        Me.tlpZones.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tpSetup.SuspendLayout()
        Me.tlpSetup.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.tlpOptions.SuspendLayout()
        Me.tlpChks.SuspendLayout()
        Me.grpPeriod.SuspendLayout()
        Me.tlpTime.SuspendLayout()
        Me.tlpDays.SuspendLayout()
        Me.grpEdit.SuspendLayout()
        Me.tlpEdit.SuspendLayout()
        Me.tlpSchedDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.lblTSDZones, 0, 0)
        Me.tlpMain.Controls.Add(Me.tcOptions, 0, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 2
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(1111, 735)
        Me.tlpMain.TabIndex = 0
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = True
        Me.lblTSDZones.Location = New System.Drawing.Point(40, 16)
        Me.lblTSDZones.Margin = New System.Windows.Forms.Padding(40, 0, 4, 0)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(304, 16)
        Me.lblTSDZones.TabIndex = 5
        Me.lblTSDZones.Text = "Select zones and define parameters for this report."
        '
        'tcOptions
        '
        Me.tlpMain.SetColumnSpan(Me.tcOptions, 2)
        Me.tcOptions.Controls.Add(Me.tpZones)
        Me.tcOptions.Controls.Add(Me.tpSetup)
        Me.tcOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcOptions.Location = New System.Drawing.Point(4, 53)
        Me.tcOptions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tcOptions.Name = "tcOptions"
        Me.tcOptions.SelectedIndex = 0
        Me.tcOptions.Size = New System.Drawing.Size(1103, 678)
        Me.tcOptions.TabIndex = 4
        '
        'tpZones
        '
        Me.tpZones.Controls.Add(Me.tlpZones)
        Me.tpZones.Location = New System.Drawing.Point(4, 25)
        Me.tpZones.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpZones.Name = "tpZones"
        Me.tpZones.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpZones.Size = New System.Drawing.Size(1095, 649)
        Me.tpZones.TabIndex = 0
        Me.tpZones.Text = "Select Zones"
        Me.tpZones.UseVisualStyleBackColor = True
        '
        'tlpZones
        '
        Me.tlpZones.ColumnCount = 2
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.Controls.Add(Me.grpReportZones, 1, 1)
        Me.tlpZones.Controls.Add(Me.grpZones, 0, 1)
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(4, 4)
        Me.tlpZones.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 2
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.Size = New System.Drawing.Size(1087, 641)
        Me.tlpZones.TabIndex = 0
        '
        'grpReportZones
        '
        Me.grpReportZones.Controls.Add(Me.tvwReportZones)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(550, 43)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpReportZones.Size = New System.Drawing.Size(530, 592)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(4, 19)
        Me.tvwReportZones.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(522, 569)
        Me.tvwReportZones.TabIndex = 0
        '
        'tcReport
        '
        Me.tcReport.Header = "Zone"
        Me.tcReport.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReport.TooltipText = Nothing
        Me.tcReport.Width = 225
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
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tvwZones)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(7, 43)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpZones.Size = New System.Drawing.Size(529, 592)
        Me.grpZones.TabIndex = 1
        Me.grpZones.TabStop = False
        Me.grpZones.Text = "Available Zones"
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
        Me.tvwZones.Location = New System.Drawing.Point(4, 19)
        Me.tvwZones.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(521, 569)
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
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 227.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1079, 29)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(4, 9)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(4, 9, 4, 4)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(172, 16)
        Me.lblFilter.TabIndex = 0
        Me.lblFilter.Text = "Filter Zones by Zone Name:"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(231, 4)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(844, 22)
        Me.txtFilter.TabIndex = 1
        '
        'tpSetup
        '
        Me.tpSetup.Controls.Add(Me.tlpSetup)
        Me.tpSetup.Location = New System.Drawing.Point(4, 25)
        Me.tpSetup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpSetup.Name = "tpSetup"
        Me.tpSetup.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpSetup.Size = New System.Drawing.Size(1094, 648)
        Me.tpSetup.TabIndex = 1
        Me.tpSetup.Text = "Define Parameters"
        Me.tpSetup.UseVisualStyleBackColor = True
        '
        'tlpSetup
        '
        Me.tlpSetup.ColumnCount = 1
        Me.tlpSetup.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetup.Controls.Add(Me.grpOptions, 0, 0)
        Me.tlpSetup.Controls.Add(Me.grpPeriod, 0, 1)
        Me.tlpSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSetup.Location = New System.Drawing.Point(4, 4)
        Me.tlpSetup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpSetup.Name = "tlpSetup"
        Me.tlpSetup.RowCount = 2
        Me.tlpSetup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 209.0!))
        Me.tlpSetup.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSetup.Size = New System.Drawing.Size(1086, 640)
        Me.tlpSetup.TabIndex = 0
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.tlpOptions)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(4, 4)
        Me.grpOptions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOptions.Size = New System.Drawing.Size(1078, 201)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'tlpOptions
        '
        Me.tlpOptions.ColumnCount = 4
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.tlpOptions.Controls.Add(Me.lblPar, 0, 1)
        Me.tlpOptions.Controls.Add(Me.lblFreqType, 0, 2)
        Me.tlpOptions.Controls.Add(Me.lblCompType, 0, 3)
        Me.tlpOptions.Controls.Add(Me.cmbFreqType, 1, 2)
        Me.tlpOptions.Controls.Add(Me.cmbCompType, 1, 3)
        Me.tlpOptions.Controls.Add(Me.cmbParameter, 1, 1)
        Me.tlpOptions.Controls.Add(Me.txtX, 3, 4)
        Me.tlpOptions.Controls.Add(Me.txtBand, 3, 3)
        Me.tlpOptions.Controls.Add(Me.txtEnd, 3, 2)
        Me.tlpOptions.Controls.Add(Me.txtStart, 3, 1)
        Me.tlpOptions.Controls.Add(Me.lblX, 2, 4)
        Me.tlpOptions.Controls.Add(Me.lblBand, 2, 3)
        Me.tlpOptions.Controls.Add(Me.lblEnd, 2, 2)
        Me.tlpOptions.Controls.Add(Me.lblStart, 2, 1)
        Me.tlpOptions.Controls.Add(Me.tlpChks, 0, 0)
        Me.tlpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptions.Location = New System.Drawing.Point(4, 19)
        Me.tlpOptions.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpOptions.Name = "tlpOptions"
        Me.tlpOptions.RowCount = 5
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpOptions.Size = New System.Drawing.Size(1070, 178)
        Me.tlpOptions.TabIndex = 0
        '
        'lblPar
        '
        Me.lblPar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblPar.AutoSize = True
        Me.lblPar.Location = New System.Drawing.Point(59, 44)
        Me.lblPar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPar.Name = "lblPar"
        Me.lblPar.Size = New System.Drawing.Size(70, 16)
        Me.lblPar.TabIndex = 1
        Me.lblPar.Text = "Parameter"
        '
        'lblFreqType
        '
        Me.lblFreqType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblFreqType.AutoSize = True
        Me.lblFreqType.Location = New System.Drawing.Point(23, 79)
        Me.lblFreqType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFreqType.Name = "lblFreqType"
        Me.lblFreqType.Size = New System.Drawing.Size(106, 16)
        Me.lblFreqType.TabIndex = 2
        Me.lblFreqType.Text = "Frequency Type"
        '
        'lblCompType
        '
        Me.lblCompType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblCompType.AutoSize = True
        Me.lblCompType.Location = New System.Drawing.Point(14, 114)
        Me.lblCompType.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompType.Name = "lblCompType"
        Me.lblCompType.Size = New System.Drawing.Size(115, 16)
        Me.lblCompType.TabIndex = 3
        Me.lblCompType.Text = "Comparison Type"
        '
        'cmbFreqType
        '
        Me.cmbFreqType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFreqType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFreqType.FormattingEnabled = True
        Me.cmbFreqType.Location = New System.Drawing.Point(137, 75)
        Me.cmbFreqType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbFreqType.Name = "cmbFreqType"
        Me.cmbFreqType.Size = New System.Drawing.Size(596, 24)
        Me.cmbFreqType.TabIndex = 7
        '
        'cmbCompType
        '
        Me.cmbCompType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCompType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompType.FormattingEnabled = True
        Me.cmbCompType.Location = New System.Drawing.Point(137, 110)
        Me.cmbCompType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbCompType.Name = "cmbCompType"
        Me.cmbCompType.Size = New System.Drawing.Size(596, 24)
        Me.cmbCompType.TabIndex = 8
        '
        'cmbParameter
        '
        Me.cmbParameter.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParameter.FormattingEnabled = True
        Me.cmbParameter.Location = New System.Drawing.Point(137, 40)
        Me.cmbParameter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbParameter.Name = "cmbParameter"
        Me.cmbParameter.Size = New System.Drawing.Size(596, 24)
        Me.cmbParameter.TabIndex = 9
        '
        'txtX
        '
        Me.txtX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtX.Location = New System.Drawing.Point(941, 148)
        Me.txtX.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(124, 22)
        Me.txtX.TabIndex = 16
        Me.txtX.Visible = False
        '
        'txtBand
        '
        Me.txtBand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtBand.Location = New System.Drawing.Point(941, 111)
        Me.txtBand.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBand.Name = "txtBand"
        Me.txtBand.Size = New System.Drawing.Size(124, 22)
        Me.txtBand.TabIndex = 13
        '
        'txtEnd
        '
        Me.txtEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtEnd.Location = New System.Drawing.Point(941, 76)
        Me.txtEnd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.Size = New System.Drawing.Size(124, 22)
        Me.txtEnd.TabIndex = 11
        '
        'txtStart
        '
        Me.txtStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtStart.Location = New System.Drawing.Point(941, 41)
        Me.txtStart.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.Size = New System.Drawing.Size(124, 22)
        Me.txtStart.TabIndex = 10
        '
        'lblX
        '
        Me.lblX.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblX.AutoSize = True
        Me.lblX.Location = New System.Drawing.Point(907, 151)
        Me.lblX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(26, 16)
        Me.lblX.TabIndex = 15
        Me.lblX.Text = "x = "
        Me.lblX.Visible = False
        '
        'lblBand
        '
        Me.lblBand.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBand.AutoSize = True
        Me.lblBand.Location = New System.Drawing.Point(894, 114)
        Me.lblBand.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBand.Name = "lblBand"
        Me.lblBand.Size = New System.Drawing.Size(39, 16)
        Me.lblBand.TabIndex = 12
        Me.lblBand.Text = "Band"
        '
        'lblEnd
        '
        Me.lblEnd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(821, 79)
        Me.lblEnd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(112, 16)
        Me.lblEnd.TabIndex = 5
        Me.lblEnd.Text = "End Temperature"
        '
        'lblStart
        '
        Me.lblStart.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(818, 44)
        Me.lblStart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(115, 16)
        Me.lblStart.TabIndex = 4
        Me.lblStart.Text = "Start Temperature"
        '
        'tlpChks
        '
        Me.tlpChks.ColumnCount = 5
        Me.tlpOptions.SetColumnSpan(Me.tlpChks, 4)
        Me.tlpChks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 67.0!))
        Me.tlpChks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpChks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpChks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpChks.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 404.0!))
        Me.tlpChks.Controls.Add(Me.chkMonthly, 2, 0)
        Me.tlpChks.Controls.Add(Me.chkExternal, 1, 0)
        Me.tlpChks.Controls.Add(Me.chkPeak, 3, 0)
        Me.tlpChks.Controls.Add(Me.chkDiff, 4, 0)
        Me.tlpChks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpChks.Location = New System.Drawing.Point(0, 0)
        Me.tlpChks.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpChks.Name = "tlpChks"
        Me.tlpChks.RowCount = 1
        Me.tlpChks.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpChks.Size = New System.Drawing.Size(1070, 35)
        Me.tlpChks.TabIndex = 14
        '
        'chkMonthly
        '
        Me.chkMonthly.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkMonthly.AutoSize = True
        Me.chkMonthly.Location = New System.Drawing.Point(271, 7)
        Me.chkMonthly.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMonthly.Name = "chkMonthly"
        Me.chkMonthly.Size = New System.Drawing.Size(161, 20)
        Me.chkMonthly.TabIndex = 2
        Me.chkMonthly.Text = "Output Monthly Values"
        Me.chkMonthly.UseVisualStyleBackColor = True
        '
        'chkExternal
        '
        Me.chkExternal.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkExternal.AutoSize = True
        Me.chkExternal.Location = New System.Drawing.Point(71, 7)
        Me.chkExternal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkExternal.Name = "chkExternal"
        Me.chkExternal.Size = New System.Drawing.Size(122, 20)
        Me.chkExternal.TabIndex = 1
        Me.chkExternal.Text = "External Values"
        Me.chkExternal.UseVisualStyleBackColor = True
        '
        'chkPeak
        '
        Me.chkPeak.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkPeak.AutoSize = True
        Me.chkPeak.Location = New System.Drawing.Point(471, 7)
        Me.chkPeak.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPeak.Name = "chkPeak"
        Me.chkPeak.Size = New System.Drawing.Size(93, 20)
        Me.chkPeak.TabIndex = 3
        Me.chkPeak.Text = "Peak Data"
        Me.chkPeak.UseVisualStyleBackColor = True
        '
        'chkDiff
        '
        Me.chkDiff.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.chkDiff.AutoSize = True
        Me.chkDiff.Location = New System.Drawing.Point(671, 7)
        Me.chkDiff.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDiff.Name = "chkDiff"
        Me.chkDiff.Size = New System.Drawing.Size(210, 20)
        Me.chkDiff.TabIndex = 4
        Me.chkDiff.Text = "Average Difference to External"
        Me.chkDiff.UseVisualStyleBackColor = True
        '
        'grpPeriod
        '
        Me.grpPeriod.Controls.Add(Me.tlpTime)
        Me.grpPeriod.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpPeriod.Location = New System.Drawing.Point(4, 213)
        Me.grpPeriod.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPeriod.Name = "grpPeriod"
        Me.grpPeriod.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPeriod.Size = New System.Drawing.Size(1078, 423)
        Me.grpPeriod.TabIndex = 4
        Me.grpPeriod.TabStop = False
        Me.grpPeriod.Text = "Time Period"
        '
        'tlpTime
        '
        Me.tlpTime.ColumnCount = 2
        Me.tlpTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 427.0!))
        Me.tlpTime.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTime.Controls.Add(Me.tlpDays, 0, 0)
        Me.tlpTime.Controls.Add(Me.tvwDayTypes, 0, 1)
        Me.tlpTime.Controls.Add(Me.grpEdit, 1, 1)
        Me.tlpTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTime.Location = New System.Drawing.Point(4, 19)
        Me.tlpTime.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpTime.Name = "tlpTime"
        Me.tlpTime.RowCount = 2
        Me.tlpTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.tlpTime.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTime.Size = New System.Drawing.Size(1070, 400)
        Me.tlpTime.TabIndex = 0
        '
        'tlpDays
        '
        Me.tlpDays.ColumnCount = 4
        Me.tlpTime.SetColumnSpan(Me.tlpDays, 2)
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.tlpDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 663.0!))
        Me.tlpDays.Controls.Add(Me.lblStartDay, 0, 0)
        Me.tlpDays.Controls.Add(Me.lblEndDay, 2, 0)
        Me.tlpDays.Controls.Add(Me.txtStartDay, 1, 0)
        Me.tlpDays.Controls.Add(Me.txtEndDay, 3, 0)
        Me.tlpDays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDays.Location = New System.Drawing.Point(4, 4)
        Me.tlpDays.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpDays.Name = "tlpDays"
        Me.tlpDays.RowCount = 1
        Me.tlpDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDays.Size = New System.Drawing.Size(1062, 34)
        Me.tlpDays.TabIndex = 0
        '
        'lblStartDay
        '
        Me.lblStartDay.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStartDay.AutoSize = True
        Me.lblStartDay.Location = New System.Drawing.Point(67, 9)
        Me.lblStartDay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStartDay.Name = "lblStartDay"
        Me.lblStartDay.Size = New System.Drawing.Size(62, 16)
        Me.lblStartDay.TabIndex = 0
        Me.lblStartDay.Text = "Start Day"
        '
        'lblEndDay
        '
        Me.lblEndDay.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEndDay.AutoSize = True
        Me.lblEndDay.Location = New System.Drawing.Point(336, 9)
        Me.lblEndDay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblEndDay.Name = "lblEndDay"
        Me.lblEndDay.Size = New System.Drawing.Size(59, 16)
        Me.lblEndDay.TabIndex = 1
        Me.lblEndDay.Text = "End Day"
        '
        'txtStartDay
        '
        Me.txtStartDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtStartDay.Location = New System.Drawing.Point(137, 6)
        Me.txtStartDay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtStartDay.Name = "txtStartDay"
        Me.txtStartDay.Size = New System.Drawing.Size(105, 22)
        Me.txtStartDay.TabIndex = 2
        '
        'txtEndDay
        '
        Me.txtEndDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtEndDay.Location = New System.Drawing.Point(403, 6)
        Me.txtEndDay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtEndDay.Name = "txtEndDay"
        Me.txtEndDay.Size = New System.Drawing.Size(105, 22)
        Me.txtEndDay.TabIndex = 3
        '
        'tvwDayTypes
        '
        Me.tvwDayTypes.BackColor = System.Drawing.SystemColors.Window
        Me.tvwDayTypes.Columns.Add(Me.tcDayType)
        Me.tvwDayTypes.Columns.Add(Me.tcAppliedSched)
        Me.tvwDayTypes.DefaultToolTipProvider = Nothing
        Me.tvwDayTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwDayTypes.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwDayTypes.FullRowSelect = True
        Me.tvwDayTypes.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwDayTypes.Location = New System.Drawing.Point(13, 46)
        Me.tvwDayTypes.Margin = New System.Windows.Forms.Padding(13, 4, 13, 4)
        Me.tvwDayTypes.Model = Nothing
        Me.tvwDayTypes.Name = "tvwDayTypes"
        Me.tvwDayTypes.NodeControls.Add(Me.nodDayType)
        Me.tvwDayTypes.NodeControls.Add(Me.nodAppliedSched)
        Me.tvwDayTypes.SelectedNode = Nothing
        Me.tvwDayTypes.ShowLines = False
        Me.tvwDayTypes.ShowPlusMinus = False
        Me.tvwDayTypes.Size = New System.Drawing.Size(401, 350)
        Me.tvwDayTypes.TabIndex = 1
        Me.tvwDayTypes.Text = "TreeViewAdv1"
        Me.tvwDayTypes.UseColumns = True
        '
        'tcDayType
        '
        Me.tcDayType.Header = "Day Type"
        Me.tcDayType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcDayType.TooltipText = Nothing
        Me.tcDayType.Width = 150
        '
        'tcAppliedSched
        '
        Me.tcAppliedSched.Header = "Applied Schedule"
        Me.tcAppliedSched.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcAppliedSched.TooltipText = Nothing
        Me.tcAppliedSched.Width = 150
        '
        'nodDayType
        '
        Me.nodDayType.DataPropertyName = "Text"
        Me.nodDayType.EditEnabled = False
        Me.nodDayType.IncrementalSearchEnabled = True
        Me.nodDayType.LeftMargin = 3
        Me.nodDayType.ParentColumn = Me.tcDayType
        Me.nodDayType.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'nodAppliedSched
        '
        Me.nodAppliedSched.DataPropertyName = "Schedule"
        Me.nodAppliedSched.DropDownItems.Add("<Ignore Day Type>")
        Me.nodAppliedSched.EditOnClick = True
        Me.nodAppliedSched.IncrementalSearchEnabled = True
        Me.nodAppliedSched.LeftMargin = 3
        Me.nodAppliedSched.ParentColumn = Me.tcAppliedSched
        Me.nodAppliedSched.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'grpEdit
        '
        Me.grpEdit.Controls.Add(Me.tlpEdit)
        Me.grpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpEdit.Location = New System.Drawing.Point(431, 46)
        Me.grpEdit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpEdit.Name = "grpEdit"
        Me.grpEdit.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpEdit.Size = New System.Drawing.Size(635, 350)
        Me.grpEdit.TabIndex = 2
        Me.grpEdit.TabStop = False
        Me.grpEdit.Text = "Edit Schedules"
        '
        'tlpEdit
        '
        Me.tlpEdit.ColumnCount = 2
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.Controls.Add(Me.tlpSchedDetails, 0, 0)
        Me.tlpEdit.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.tlpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpEdit.Location = New System.Drawing.Point(4, 19)
        Me.tlpEdit.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpEdit.Name = "tlpEdit"
        Me.tlpEdit.RowCount = 1
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.Size = New System.Drawing.Size(627, 327)
        Me.tlpEdit.TabIndex = 0
        '
        'tlpSchedDetails
        '
        Me.tlpSchedDetails.ColumnCount = 2
        Me.tlpSchedDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchedDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchedDetails.Controls.Add(Me.cmbSelectedSched, 0, 1)
        Me.tlpSchedDetails.Controls.Add(Me.btnAdd, 0, 0)
        Me.tlpSchedDetails.Controls.Add(Me.btnDel, 1, 0)
        Me.tlpSchedDetails.Controls.Add(Me.lblSchName, 0, 2)
        Me.tlpSchedDetails.Controls.Add(Me.lblSchDesc, 0, 4)
        Me.tlpSchedDetails.Controls.Add(Me.btnApply, 1, 6)
        Me.tlpSchedDetails.Controls.Add(Me.txtSchName, 0, 3)
        Me.tlpSchedDetails.Controls.Add(Me.txtSchDesc, 0, 5)
        Me.tlpSchedDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSchedDetails.Location = New System.Drawing.Point(4, 4)
        Me.tlpSchedDetails.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tlpSchedDetails.Name = "tlpSchedDetails"
        Me.tlpSchedDetails.RowCount = 7
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.Size = New System.Drawing.Size(305, 319)
        Me.tlpSchedDetails.TabIndex = 1
        '
        'cmbSelectedSched
        '
        Me.cmbSelectedSched.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpSchedDetails.SetColumnSpan(Me.cmbSelectedSched, 2)
        Me.cmbSelectedSched.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectedSched.FormattingEnabled = True
        Me.cmbSelectedSched.Location = New System.Drawing.Point(4, 43)
        Me.cmbSelectedSched.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbSelectedSched.Name = "cmbSelectedSched"
        Me.cmbSelectedSched.Size = New System.Drawing.Size(297, 24)
        Me.cmbSelectedSched.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAdd.Location = New System.Drawing.Point(26, 4)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 28)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "New"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDel.Enabled = False
        Me.btnDel.Location = New System.Drawing.Point(178, 4)
        Me.btnDel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(100, 28)
        Me.btnDel.TabIndex = 3
        Me.btnDel.Text = "Remove"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'lblSchName
        '
        Me.lblSchName.AutoSize = True
        Me.lblSchName.Location = New System.Drawing.Point(4, 74)
        Me.lblSchName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSchName.Name = "lblSchName"
        Me.lblSchName.Size = New System.Drawing.Size(44, 16)
        Me.lblSchName.TabIndex = 4
        Me.lblSchName.Text = "Name"
        '
        'lblSchDesc
        '
        Me.lblSchDesc.AutoSize = True
        Me.lblSchDesc.Location = New System.Drawing.Point(4, 136)
        Me.lblSchDesc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSchDesc.Name = "lblSchDesc"
        Me.lblSchDesc.Size = New System.Drawing.Size(75, 16)
        Me.lblSchDesc.TabIndex = 5
        Me.lblSchDesc.Text = "Description"
        '
        'btnApply
        '
        Me.btnApply.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(178, 286)
        Me.btnApply.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(100, 28)
        Me.btnApply.TabIndex = 6
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'txtSchName
        '
        Me.tlpSchedDetails.SetColumnSpan(Me.txtSchName, 2)
        Me.txtSchName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSchName.Enabled = False
        Me.txtSchName.Location = New System.Drawing.Point(4, 103)
        Me.txtSchName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSchName.Name = "txtSchName"
        Me.txtSchName.Size = New System.Drawing.Size(297, 22)
        Me.txtSchName.TabIndex = 7
        '
        'txtSchDesc
        '
        Me.tlpSchedDetails.SetColumnSpan(Me.txtSchDesc, 2)
        Me.txtSchDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSchDesc.Enabled = False
        Me.txtSchDesc.Location = New System.Drawing.Point(4, 165)
        Me.txtSchDesc.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSchDesc.Multiline = True
        Me.txtSchDesc.Name = "txtSchDesc"
        Me.txtSchDesc.Size = New System.Drawing.Size(297, 113)
        Me.txtSchDesc.TabIndex = 8
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lvwSched, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnChange, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(317, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(306, 319)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lvwSched
        '
        Me.lvwSched.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvwSched.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSchHour, Me.colSchSet})
        Me.lvwSched.Enabled = False
        Me.lvwSched.FullRowSelect = True
        Me.lvwSched.HideSelection = False
        Me.lvwSched.Location = New System.Drawing.Point(4, 4)
        Me.lvwSched.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lvwSched.Name = "lvwSched"
        Me.lvwSched.Size = New System.Drawing.Size(223, 274)
        Me.lvwSched.TabIndex = 0
        Me.lvwSched.UseCompatibleStateImageBehavior = False
        Me.lvwSched.View = System.Windows.Forms.View.Details
        '
        'colSchHour
        '
        Me.colSchHour.Text = "Hour"
        '
        'colSchSet
        '
        Me.colSchSet.Text = "0/1"
        '
        'btnChange
        '
        Me.btnChange.Enabled = False
        Me.btnChange.Location = New System.Drawing.Point(4, 286)
        Me.btnChange.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(100, 28)
        Me.btnChange.TabIndex = 1
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'pnlTSDFrequency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "pnlTSDFrequency"
        Me.Size = New System.Drawing.Size(1111, 735)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tcOptions.ResumeLayout(False)
        Me.tpZones.ResumeLayout(False)
        Me.tlpZones.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.grpZones.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tpSetup.ResumeLayout(False)
        Me.tlpSetup.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.tlpOptions.ResumeLayout(False)
        Me.tlpOptions.PerformLayout()
        Me.tlpChks.ResumeLayout(False)
        Me.tlpChks.PerformLayout()
        Me.grpPeriod.ResumeLayout(False)
        Me.tlpTime.ResumeLayout(False)
        Me.tlpDays.ResumeLayout(False)
        Me.tlpDays.PerformLayout()
        Me.grpEdit.ResumeLayout(False)
        Me.tlpEdit.ResumeLayout(False)
        Me.tlpSchedDetails.ResumeLayout(False)
        Me.tlpSchedDetails.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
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
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tcOptions As System.Windows.Forms.TabControl
    Friend WithEvents tpZones As System.Windows.Forms.TabPage
    Friend WithEvents tlpZones As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tpSetup As System.Windows.Forms.TabPage
    Friend WithEvents tlpSetup As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpPeriod As System.Windows.Forms.GroupBox
    Friend WithEvents lblTSDZones As System.Windows.Forms.Label
    Friend WithEvents chkExternal As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonthly As System.Windows.Forms.CheckBox
    Friend WithEvents lblPar As System.Windows.Forms.Label
    Friend WithEvents lblFreqType As System.Windows.Forms.Label
    Friend WithEvents lblCompType As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents cmbFreqType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbCompType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParameter As System.Windows.Forms.ComboBox
    Friend WithEvents txtStart As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents txtEnd As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents tlpTime As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpDays As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblStartDay As System.Windows.Forms.Label
    Friend WithEvents lblEndDay As System.Windows.Forms.Label
    Friend WithEvents txtStartDay As System.Windows.Forms.TextBox
    Friend WithEvents txtEndDay As System.Windows.Forms.TextBox
    Friend WithEvents tvwDayTypes As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tcDayType As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents tcAppliedSched As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodDayType As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents nodAppliedSched As CYDAFEN.Controls.Tree.NodeControls.NodeComboBox
    Friend WithEvents grpEdit As System.Windows.Forms.GroupBox
    Friend WithEvents tlpEdit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lvwSched As System.Windows.Forms.ListView
    Friend WithEvents tlpSchedDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbSelectedSched As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents lblSchName As System.Windows.Forms.Label
    Friend WithEvents lblSchDesc As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents txtSchName As System.Windows.Forms.TextBox
    Friend WithEvents txtSchDesc As System.Windows.Forms.TextBox
    Friend WithEvents colSchHour As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSchSet As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblBand As System.Windows.Forms.Label
    Friend WithEvents txtBand As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents tlpChks As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents txtX As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents chkPeak As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiff As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
End Class
