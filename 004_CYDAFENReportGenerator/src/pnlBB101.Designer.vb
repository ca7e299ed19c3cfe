<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlBB101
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlBB101))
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
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.NodeTextBox3 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.tlpLeft.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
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
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel1, 0, 1)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 4
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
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
        Me.grpReportZones.Location = New System.Drawing.Point(361, 155)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Size = New System.Drawing.Size(346, 339)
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
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(3, 16)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportZones.NodeControls.Add(Me.NodeTextBox3)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(340, 320)
        Me.tvwReportZones.TabIndex = 0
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
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel1, 2)
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblFilter, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtFilter, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 123)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(706, 24)
        Me.TableLayoutPanel1.TabIndex = 3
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
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        '
        'pnlBB101
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Name = "pnlBB101"
        Me.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpZones.ResumeLayout(False)
        Me.tlpLeft.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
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
    Friend WithEvents NodeTextBox3 As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcMulti As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents tlpLeft As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFilter As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox

End Class
