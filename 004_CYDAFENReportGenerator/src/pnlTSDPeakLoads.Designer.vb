<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTSDPeakLoads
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlTSDPeakLoads))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tlpReport = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcMulti = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.NodeTextBox3 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.lblMulti = New System.Windows.Forms.Label()
        Me.txtMulti = New System.Windows.Forms.TextBox()
        Me.btnMulti = New System.Windows.Forms.Button()
        Me.grpOptions = New System.Windows.Forms.GroupBox()
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.lblBoiler = New System.Windows.Forms.Label()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.lblChiller = New System.Windows.Forms.Label()
        Me.txtBoiler = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.txtChiller = New CYDAFEN.Controls.UnitTextBox.UnitTextBox(Me.components)
        Me.txtStart = New System.Windows.Forms.TextBox()
        Me.txtEnd = New System.Windows.Forms.TextBox()
        Me.chkOutputHeating = New System.Windows.Forms.CheckBox()
        Me.chkOutputCooling = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.tlpReport.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.tlpOptions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 3
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 222.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.Size = New System.Drawing.Size(1305, 958)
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
        Me.grpZones.Controls.Add(Me.tvwZones)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(9, 286)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(9)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Padding = New System.Windows.Forms.Padding(6)
        Me.grpZones.Size = New System.Drawing.Size(634, 663)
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
        Me.tvwZones.Location = New System.Drawing.Point(6, 28)
        Me.tvwZones.Margin = New System.Windows.Forms.Padding(6)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(622, 629)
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
        Me.grpReportZones.Controls.Add(Me.tlpReport)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(661, 286)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(9)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Padding = New System.Windows.Forms.Padding(6)
        Me.grpReportZones.Size = New System.Drawing.Size(635, 663)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'tlpReport
        '
        Me.tlpReport.ColumnCount = 3
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 138.0!))
        Me.tlpReport.Controls.Add(Me.tvwReportZones, 0, 0)
        Me.tlpReport.Controls.Add(Me.lblMulti, 0, 1)
        Me.tlpReport.Controls.Add(Me.txtMulti, 1, 1)
        Me.tlpReport.Controls.Add(Me.btnMulti, 2, 1)
        Me.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReport.Location = New System.Drawing.Point(6, 28)
        Me.tlpReport.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpReport.Name = "tlpReport"
        Me.tlpReport.RowCount = 2
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.tlpReport.Size = New System.Drawing.Size(623, 629)
        Me.tlpReport.TabIndex = 1
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.Columns.Add(Me.tcMulti)
        Me.tlpReport.SetColumnSpan(Me.tvwReportZones, 3)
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
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox3)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(611, 562)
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
        Me.tcMulti.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcMulti.TooltipText = Nothing
        Me.tcMulti.Width = 75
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
        'lblMulti
        '
        Me.lblMulti.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblMulti.AutoSize = True
        Me.lblMulti.Location = New System.Drawing.Point(286, 589)
        Me.lblMulti.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblMulti.Name = "lblMulti"
        Me.lblMulti.Size = New System.Drawing.Size(101, 25)
        Me.lblMulti.TabIndex = 1
        Me.lblMulti.Text = "Multiplicity"
        Me.lblMulti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMulti
        '
        Me.txtMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMulti.Location = New System.Drawing.Point(399, 587)
        Me.txtMulti.Margin = New System.Windows.Forms.Padding(6)
        Me.txtMulti.Name = "txtMulti"
        Me.txtMulti.Size = New System.Drawing.Size(80, 29)
        Me.txtMulti.TabIndex = 2
        '
        'btnMulti
        '
        Me.btnMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMulti.Location = New System.Drawing.Point(491, 580)
        Me.btnMulti.Margin = New System.Windows.Forms.Padding(6)
        Me.btnMulti.Name = "btnMulti"
        Me.btnMulti.Size = New System.Drawing.Size(126, 42)
        Me.btnMulti.TabIndex = 3
        Me.btnMulti.Text = "Set"
        Me.btnMulti.UseVisualStyleBackColor = True
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.tlpOptions)
        Me.grpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOptions.Location = New System.Drawing.Point(661, 0)
        Me.grpOptions.Margin = New System.Windows.Forms.Padding(9, 0, 9, 18)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Padding = New System.Windows.Forms.Padding(6)
        Me.grpOptions.Size = New System.Drawing.Size(635, 204)
        Me.grpOptions.TabIndex = 3
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        '
        'tlpOptions
        '
        Me.tlpOptions.ColumnCount = 4
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tlpOptions.Controls.Add(Me.lblStart, 0, 0)
        Me.tlpOptions.Controls.Add(Me.lblBoiler, 0, 1)
        Me.tlpOptions.Controls.Add(Me.lblEnd, 2, 0)
        Me.tlpOptions.Controls.Add(Me.lblChiller, 2, 1)
        Me.tlpOptions.Controls.Add(Me.txtBoiler, 1, 1)
        Me.tlpOptions.Controls.Add(Me.txtChiller, 3, 1)
        Me.tlpOptions.Controls.Add(Me.txtStart, 1, 0)
        Me.tlpOptions.Controls.Add(Me.txtEnd, 3, 0)
        Me.tlpOptions.Controls.Add(Me.chkOutputHeating, 0, 2)
        Me.tlpOptions.Controls.Add(Me.chkOutputCooling, 2, 2)
        Me.tlpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptions.Location = New System.Drawing.Point(6, 28)
        Me.tlpOptions.Margin = New System.Windows.Forms.Padding(6)
        Me.tlpOptions.Name = "tlpOptions"
        Me.tlpOptions.RowCount = 3
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpOptions.Size = New System.Drawing.Size(623, 170)
        Me.tlpOptions.TabIndex = 0
        '
        'lblStart
        '
        Me.lblStart.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(119, 15)
        Me.lblStart.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(93, 25)
        Me.lblStart.TabIndex = 0
        Me.lblStart.Text = "Start Day"
        '
        'lblBoiler
        '
        Me.lblBoiler.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBoiler.AutoSize = True
        Me.lblBoiler.Location = New System.Drawing.Point(67, 59)
        Me.lblBoiler.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblBoiler.Name = "lblBoiler"
        Me.lblBoiler.Size = New System.Drawing.Size(145, 50)
        Me.lblBoiler.TabIndex = 1
        Me.lblBoiler.Text = "Heating Design Margin"
        Me.lblBoiler.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnd
        '
        Me.lblEnd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(436, 15)
        Me.lblEnd.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(87, 25)
        Me.lblEnd.TabIndex = 2
        Me.lblEnd.Text = "End Day"
        '
        'lblChiller
        '
        Me.lblChiller.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblChiller.AutoSize = True
        Me.lblChiller.Location = New System.Drawing.Point(378, 59)
        Me.lblChiller.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lblChiller.Name = "lblChiller"
        Me.lblChiller.Size = New System.Drawing.Size(145, 50)
        Me.lblChiller.TabIndex = 3
        Me.lblChiller.Text = "Cooling Design Margin"
        Me.lblChiller.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBoiler
        '
        Me.txtBoiler.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtBoiler.Location = New System.Drawing.Point(224, 69)
        Me.txtBoiler.Margin = New System.Windows.Forms.Padding(6)
        Me.txtBoiler.Name = "txtBoiler"
        Me.txtBoiler.Size = New System.Drawing.Size(79, 29)
        Me.txtBoiler.TabIndex = 5
        '
        'txtChiller
        '
        Me.txtChiller.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtChiller.Location = New System.Drawing.Point(535, 69)
        Me.txtChiller.Margin = New System.Windows.Forms.Padding(6)
        Me.txtChiller.Name = "txtChiller"
        Me.txtChiller.Size = New System.Drawing.Size(79, 29)
        Me.txtChiller.TabIndex = 7
        '
        'txtStart
        '
        Me.txtStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtStart.Location = New System.Drawing.Point(224, 13)
        Me.txtStart.Margin = New System.Windows.Forms.Padding(6)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.Size = New System.Drawing.Size(79, 29)
        Me.txtStart.TabIndex = 8
        '
        'txtEnd
        '
        Me.txtEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtEnd.Location = New System.Drawing.Point(535, 13)
        Me.txtEnd.Margin = New System.Windows.Forms.Padding(6)
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.Size = New System.Drawing.Size(79, 29)
        Me.txtEnd.TabIndex = 9
        '
        'chkOutputHeating
        '
        Me.chkOutputHeating.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkOutputHeating.AutoSize = True
        Me.chkOutputHeating.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOutputHeating.Checked = True
        Me.chkOutputHeating.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tlpOptions.SetColumnSpan(Me.chkOutputHeating, 2)
        Me.chkOutputHeating.Location = New System.Drawing.Point(41, 126)
        Me.chkOutputHeating.Margin = New System.Windows.Forms.Padding(6)
        Me.chkOutputHeating.Name = "chkOutputHeating"
        Me.chkOutputHeating.Size = New System.Drawing.Size(228, 29)
        Me.chkOutputHeating.TabIndex = 10
        Me.chkOutputHeating.Text = "Output Heating Loads"
        Me.chkOutputHeating.UseVisualStyleBackColor = True
        '
        'chkOutputCooling
        '
        Me.chkOutputCooling.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkOutputCooling.AutoSize = True
        Me.chkOutputCooling.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkOutputCooling.Checked = True
        Me.chkOutputCooling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tlpOptions.SetColumnSpan(Me.chkOutputCooling, 2)
        Me.chkOutputCooling.Location = New System.Drawing.Point(353, 126)
        Me.chkOutputCooling.Margin = New System.Windows.Forms.Padding(6)
        Me.chkOutputCooling.Name = "chkOutputCooling"
        Me.chkOutputCooling.Size = New System.Drawing.Size(228, 29)
        Me.chkOutputCooling.TabIndex = 11
        Me.chkOutputCooling.Text = "Output Cooling Loads"
        Me.chkOutputCooling.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 312.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 228)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1293, 43)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(6, 9)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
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
        Me.txtFilter.Size = New System.Drawing.Size(969, 29)
        Me.txtFilter.TabIndex = 1
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'pnlTSDPeakLoads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(11.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "pnlTSDPeakLoads"
        Me.Size = New System.Drawing.Size(1305, 958)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.tlpReport.ResumeLayout(False)
        Me.tlpReport.PerformLayout()
        Me.grpOptions.ResumeLayout(False)
        Me.tlpOptions.ResumeLayout(False)
        Me.tlpOptions.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpZones As TableLayoutPanel
    Friend WithEvents lblTSDZones As Label
    Friend WithEvents grpZones As GroupBox
    Friend WithEvents grpReportZones As GroupBox
    Friend WithEvents imgs As ImageList
    Friend WithEvents tvwZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tvwReportZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tcZones As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon1 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox1 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcReport As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon2 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox2 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents grpOptions As GroupBox
    Friend WithEvents tlpOptions As TableLayoutPanel
    Friend WithEvents lblStart As Label
    Friend WithEvents lblBoiler As Label
    Friend WithEvents lblEnd As Label
    Friend WithEvents lblChiller As Label
    Friend WithEvents txtBoiler As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents txtChiller As CYDAFEN.Controls.UnitTextBox.UnitTextBox
    Friend WithEvents txtStart As TextBox
    Friend WithEvents txtEnd As TextBox
    Friend WithEvents tlpReport As TableLayoutPanel
    Friend WithEvents lblMulti As Label
    Friend WithEvents txtMulti As TextBox
    Friend WithEvents btnMulti As Button
    Friend WithEvents NodeTextBox3 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcMulti As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents chkOutputHeating As CheckBox
    Friend WithEvents chkOutputCooling As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblFilter As Label
    Friend WithEvents txtFilter As TextBox
End Class
