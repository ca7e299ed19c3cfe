<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlDaylightReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlDaylightReport))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTSDZones = New System.Windows.Forms.Label()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.txtRedTextNotification = New System.Windows.Forms.Label()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tlpReport = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcBaseDF = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.NodeTextBox3 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.lblBaseDF = New System.Windows.Forms.Label()
        Me.txtBaseDF = New System.Windows.Forms.TextBox()
        Me.btnMulti = New System.Windows.Forms.Button()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.grpDisplayOptions = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.radLux = New System.Windows.Forms.RadioButton()
        Me.radDF = New System.Windows.Forms.RadioButton()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.tlpReport.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.grpDisplayOptions.SuspendLayout()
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
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.tlpZones.Controls.Add(Me.grpDisplayOptions, 1, 0)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 3
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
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
        Me.grpZones.Controls.Add(Me.TableLayoutPanel3)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(5, 155)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Size = New System.Drawing.Size(346, 359)
        Me.grpZones.TabIndex = 1
        Me.grpZones.TabStop = False
        Me.grpZones.Text = "Available Zones"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.tvwZones, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtRedTextNotification, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(340, 340)
        Me.TableLayoutPanel3.TabIndex = 1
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
        Me.tvwZones.Size = New System.Drawing.Size(334, 304)
        Me.tvwZones.TabIndex = 0
        Me.tvwZones.UseColumns = True
        '
        'tcZones
        '
        Me.tcZones.Header = "Zone"
        Me.tcZones.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcZones.TooltipText = Nothing
        Me.tcZones.Width = 400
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
        'txtRedTextNotification
        '
        Me.txtRedTextNotification.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtRedTextNotification.AutoSize = True
        Me.txtRedTextNotification.Location = New System.Drawing.Point(3, 318)
        Me.txtRedTextNotification.Name = "txtRedTextNotification"
        Me.txtRedTextNotification.Size = New System.Drawing.Size(314, 13)
        Me.txtRedTextNotification.TabIndex = 1
        Me.txtRedTextNotification.Text = "*Zones marked with red text do not have daylighting calculations."
        '
        'grpReportZones
        '
        Me.grpReportZones.Controls.Add(Me.tlpReport)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(361, 155)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Size = New System.Drawing.Size(346, 359)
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
        Me.tlpReport.Controls.Add(Me.lblBaseDF, 0, 1)
        Me.tlpReport.Controls.Add(Me.txtBaseDF, 1, 1)
        Me.tlpReport.Controls.Add(Me.btnMulti, 2, 1)
        Me.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReport.Location = New System.Drawing.Point(3, 16)
        Me.tlpReport.Name = "tlpReport"
        Me.tlpReport.RowCount = 2
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpReport.Size = New System.Drawing.Size(340, 340)
        Me.tlpReport.TabIndex = 1
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcReport)
        Me.tvwReportZones.Columns.Add(Me.tcBaseDF)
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
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(334, 304)
        Me.tvwReportZones.TabIndex = 0
        Me.tvwReportZones.UseColumns = True
        '
        'tcReport
        '
        Me.tcReport.Header = "Zone"
        Me.tcReport.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReport.TooltipText = Nothing
        Me.tcReport.Width = 275
        '
        'tcBaseDF
        '
        Me.tcBaseDF.Header = "Base"
        Me.tcBaseDF.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcBaseDF.TooltipText = Nothing
        Me.tcBaseDF.Width = 125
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
        Me.NodeTextBox3.DataPropertyName = "BaseDF"
        Me.NodeTextBox3.EditEnabled = False
        Me.NodeTextBox3.IncrementalSearchEnabled = True
        Me.NodeTextBox3.LeftMargin = 3
        Me.NodeTextBox3.ParentColumn = Me.tcBaseDF
        '
        'lblBaseDF
        '
        Me.lblBaseDF.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBaseDF.AutoSize = True
        Me.lblBaseDF.Location = New System.Drawing.Point(107, 318)
        Me.lblBaseDF.Name = "lblBaseDF"
        Me.lblBaseDF.Size = New System.Drawing.Size(105, 13)
        Me.lblBaseDF.TabIndex = 1
        Me.lblBaseDF.Text = "Base Daylight Factor"
        Me.lblBaseDF.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBaseDF
        '
        Me.txtBaseDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBaseDF.Location = New System.Drawing.Point(218, 315)
        Me.txtBaseDF.Name = "txtBaseDF"
        Me.txtBaseDF.Size = New System.Drawing.Size(44, 20)
        Me.txtBaseDF.TabIndex = 2
        '
        'btnMulti
        '
        Me.btnMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMulti.Location = New System.Drawing.Point(268, 313)
        Me.btnMulti.Name = "btnMulti"
        Me.btnMulti.Size = New System.Drawing.Size(69, 23)
        Me.btnMulti.TabIndex = 3
        Me.btnMulti.Text = "Set"
        Me.btnMulti.UseVisualStyleBackColor = True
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
        Me.lblFilter.Location = New System.Drawing.Point(3, 8)
        Me.lblFilter.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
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
        'grpDisplayOptions
        '
        Me.grpDisplayOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.grpDisplayOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpDisplayOptions.Location = New System.Drawing.Point(359, 3)
        Me.grpDisplayOptions.Name = "grpDisplayOptions"
        Me.grpDisplayOptions.Size = New System.Drawing.Size(350, 114)
        Me.grpDisplayOptions.TabIndex = 5
        Me.grpDisplayOptions.TabStop = False
        Me.grpDisplayOptions.Text = "Display Options"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 330.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.radLux, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.radDF, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(344, 95)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'radLux
        '
        Me.radLux.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radLux.AutoSize = True
        Me.radLux.Location = New System.Drawing.Point(3, 23)
        Me.radLux.Name = "radLux"
        Me.radLux.Size = New System.Drawing.Size(183, 17)
        Me.radLux.TabIndex = 1
        Me.radLux.TabStop = True
        Me.radLux.Text = "Display Lux Levels on the Images"
        Me.radLux.UseVisualStyleBackColor = True
        '
        'radDF
        '
        Me.radDF.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radDF.AutoSize = True
        Me.radDF.Location = New System.Drawing.Point(3, 53)
        Me.radDF.Name = "radDF"
        Me.radDF.Size = New System.Drawing.Size(208, 17)
        Me.radDF.TabIndex = 2
        Me.radDF.TabStop = True
        Me.radDF.Text = "Display Daylight Factors on the Images"
        Me.radDF.UseVisualStyleBackColor = True
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        Me.imgs.Images.SetKeyName(3, "t3dIcon")
        '
        'pnlDaylightReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Name = "pnlDaylightReport"
        Me.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.grpReportZones.ResumeLayout(False)
        Me.tlpReport.ResumeLayout(False)
        Me.tlpReport.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.grpDisplayOptions.ResumeLayout(False)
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
    Friend WithEvents tlpReport As TableLayoutPanel
    Friend WithEvents lblBaseDF As Label
    Friend WithEvents txtBaseDF As TextBox
    Friend WithEvents btnMulti As Button
    Friend WithEvents NodeTextBox3 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcBaseDF As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblFilter As Label
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents grpDisplayOptions As GroupBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents radLux As RadioButton
    Friend WithEvents radDF As RadioButton
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents txtRedTextNotification As Label
End Class
