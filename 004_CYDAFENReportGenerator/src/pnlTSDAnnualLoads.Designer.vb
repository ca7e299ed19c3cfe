<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTSDAnnualLoads
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlTSDAnnualLoads))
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMonthly = New System.Windows.Forms.Label()
        Me.chkFloorArea = New System.Windows.Forms.CheckBox()
        Me.cbxMonthly = New System.Windows.Forms.ComboBox()
        Me.lblWeekly = New System.Windows.Forms.Label()
        Me.cbxWeekly = New System.Windows.Forms.ComboBox()
        Me.lblDaily = New System.Windows.Forms.Label()
        Me.cbxDaily = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.tlpReport.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.tlpZones.Controls.Add(Me.GroupBox1, 1, 0)
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 3
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 125.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.TabIndex = 0
        '
        'lblTSDZones
        '
        Me.lblTSDZones.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTSDZones.AutoSize = True
        Me.lblTSDZones.Location = New System.Drawing.Point(5, 56)
        Me.lblTSDZones.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.lblTSDZones.Name = "lblTSDZones"
        Me.lblTSDZones.Size = New System.Drawing.Size(224, 13)
        Me.lblTSDZones.TabIndex = 0
        Me.lblTSDZones.Text = "Select which zones will be used for this report."
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.tvwZones)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(5, 160)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Size = New System.Drawing.Size(346, 354)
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
        Me.tvwZones.Location = New System.Drawing.Point(3, 16)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.NodeIcon1)
        Me.tvwZones.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.MultiSameParent
        Me.tvwZones.Size = New System.Drawing.Size(340, 335)
        Me.tvwZones.TabIndex = 0
        Me.tvwZones.UseColumns = True
        '
        'tcZones
        '
        Me.tcZones.Header = "Zone"
        Me.tcZones.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcZones.TooltipText = Nothing
        Me.tcZones.Width = 350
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
        Me.grpReportZones.Location = New System.Drawing.Point(361, 160)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Size = New System.Drawing.Size(346, 354)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Zones to be used in Report"
        '
        'tlpReport
        '
        Me.tlpReport.ColumnCount = 3
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tlpReport.Controls.Add(Me.tvwReportZones, 0, 0)
        Me.tlpReport.Controls.Add(Me.lblMulti, 0, 1)
        Me.tlpReport.Controls.Add(Me.txtMulti, 1, 1)
        Me.tlpReport.Controls.Add(Me.btnMulti, 2, 1)
        Me.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReport.Location = New System.Drawing.Point(3, 16)
        Me.tlpReport.Name = "tlpReport"
        Me.tlpReport.RowCount = 2
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpReport.Size = New System.Drawing.Size(340, 335)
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
        Me.tvwReportZones.Location = New System.Drawing.Point(3, 3)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox3)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.MultiSameParent
        Me.tvwReportZones.Size = New System.Drawing.Size(334, 299)
        Me.tvwReportZones.TabIndex = 0
        Me.tvwReportZones.UseColumns = True
        '
        'tcReport
        '
        Me.tcReport.Header = "Zone"
        Me.tcReport.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReport.TooltipText = Nothing
        Me.tcReport.Width = 325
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
        Me.lblMulti.Location = New System.Drawing.Point(157, 313)
        Me.lblMulti.Name = "lblMulti"
        Me.lblMulti.Size = New System.Drawing.Size(55, 13)
        Me.lblMulti.TabIndex = 1
        Me.lblMulti.Text = "Multiplicity"
        Me.lblMulti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMulti
        '
        Me.txtMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMulti.Location = New System.Drawing.Point(218, 310)
        Me.txtMulti.Name = "txtMulti"
        Me.txtMulti.Size = New System.Drawing.Size(44, 20)
        Me.txtMulti.TabIndex = 2
        '
        'btnMulti
        '
        Me.btnMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMulti.Location = New System.Drawing.Point(268, 308)
        Me.btnMulti.Name = "btnMulti"
        Me.btnMulti.Size = New System.Drawing.Size(69, 23)
        Me.btnMulti.TabIndex = 3
        Me.btnMulti.Text = "Set"
        Me.btnMulti.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(361, 0)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 115)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMonthly, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkFloorArea, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbxMonthly, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWeekly, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbxWeekly, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDaily, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbxDaily, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(340, 96)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblMonthly
        '
        Me.lblMonthly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMonthly.AutoSize = True
        Me.lblMonthly.Location = New System.Drawing.Point(3, 24)
        Me.lblMonthly.Name = "lblMonthly"
        Me.lblMonthly.Size = New System.Drawing.Size(47, 24)
        Me.lblMonthly.TabIndex = 7
        Me.lblMonthly.Text = "Monthly Output:"
        '
        'chkFloorArea
        '
        Me.chkFloorArea.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkFloorArea.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkFloorArea, 2)
        Me.chkFloorArea.Location = New System.Drawing.Point(113, 3)
        Me.chkFloorArea.Margin = New System.Windows.Forms.Padding(10, 3, 3, 3)
        Me.chkFloorArea.Name = "chkFloorArea"
        Me.chkFloorArea.Size = New System.Drawing.Size(120, 17)
        Me.chkFloorArea.TabIndex = 6
        Me.chkFloorArea.Text = "Loads per Unit Area"
        Me.chkFloorArea.UseVisualStyleBackColor = True
        '
        'cbxMonthly
        '
        Me.cbxMonthly.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxMonthly.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMonthly.FormattingEnabled = True
        Me.cbxMonthly.Location = New System.Drawing.Point(88, 27)
        Me.cbxMonthly.Name = "cbxMonthly"
        Me.cbxMonthly.Size = New System.Drawing.Size(249, 21)
        Me.cbxMonthly.TabIndex = 8
        '
        'lblWeekly
        '
        Me.lblWeekly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblWeekly.AutoSize = True
        Me.lblWeekly.Location = New System.Drawing.Point(3, 48)
        Me.lblWeekly.Name = "lblWeekly"
        Me.lblWeekly.Size = New System.Drawing.Size(46, 24)
        Me.lblWeekly.TabIndex = 9
        Me.lblWeekly.Text = "Weekly Output:"
        '
        'cbxWeekly
        '
        Me.cbxWeekly.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxWeekly.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxWeekly.FormattingEnabled = True
        Me.cbxWeekly.Location = New System.Drawing.Point(88, 51)
        Me.cbxWeekly.Name = "cbxWeekly"
        Me.cbxWeekly.Size = New System.Drawing.Size(249, 21)
        Me.cbxWeekly.TabIndex = 10
        '
        'lblDaily
        '
        Me.lblDaily.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDaily.AutoSize = True
        Me.lblDaily.Location = New System.Drawing.Point(3, 83)
        Me.lblDaily.Name = "lblDaily"
        Me.lblDaily.Size = New System.Drawing.Size(68, 13)
        Me.lblDaily.TabIndex = 11
        Me.lblDaily.Text = "Daily Output:"
        '
        'cbxDaily
        '
        Me.cbxDaily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbxDaily.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDaily.FormattingEnabled = True
        Me.cbxDaily.Location = New System.Drawing.Point(88, 75)
        Me.cbxDaily.Name = "cbxDaily"
        Me.cbxDaily.Size = New System.Drawing.Size(249, 21)
        Me.cbxDaily.TabIndex = 12
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 128)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(706, 24)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(170, 0)
        Me.txtFilter.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(536, 20)
        Me.txtFilter.TabIndex = 0
        '
        'lblFilter
        '
        Me.lblFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(3, 7)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(138, 13)
        Me.lblFilter.TabIndex = 1
        Me.lblFilter.Text = "Filter Zones by Zone Name:"
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'pnlTSDAnnualLoads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Name = "pnlTSDAnnualLoads"
        Me.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.tlpReport.ResumeLayout(False)
        Me.tlpReport.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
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
    Friend WithEvents NodeTextBox2 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tlpReport As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblMulti As System.Windows.Forms.Label
    Friend WithEvents txtMulti As System.Windows.Forms.TextBox
    Friend WithEvents btnMulti As System.Windows.Forms.Button
    Friend WithEvents NodeTextBox3 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcMulti As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents chkFloorArea As CheckBox
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblFilter As Label
    Friend WithEvents lblMonthly As Label
    Friend WithEvents cbxMonthly As ComboBox
    Friend WithEvents lblWeekly As Label
    Friend WithEvents cbxWeekly As ComboBox
    Friend WithEvents lblDaily As Label
    Friend WithEvents cbxDaily As ComboBox
End Class
