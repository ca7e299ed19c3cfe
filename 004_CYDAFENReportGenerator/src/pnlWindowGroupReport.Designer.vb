<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlWindowGroupReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlWindowGroupReport))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.grpWindows = New System.Windows.Forms.GroupBox()
        Me.tvwWindows = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcZones = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon1 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox1 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.grpReportWindows = New System.Windows.Forms.GroupBox()
        Me.tlpReport = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportWindows = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcReport = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.NodeIcon2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.NodeTextBox2 = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpWindows.SuspendLayout()
        Me.grpReportWindows.SuspendLayout()
        Me.tlpReport.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpZones
        '
        Me.tlpZones.ColumnCount = 2
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.Controls.Add(Me.lblDesc, 0, 0)
        Me.tlpZones.Controls.Add(Me.grpWindows, 0, 2)
        Me.tlpZones.Controls.Add(Me.grpReportWindows, 1, 2)
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel2, 0, 1)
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
        'lblDesc
        '
        Me.lblDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(5, 53)
        Me.lblDesc.Margin = New System.Windows.Forms.Padding(5, 0, 3, 0)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(237, 13)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Select which windows will be used for this report."
        '
        'grpWindows
        '
        Me.grpWindows.Controls.Add(Me.tvwWindows)
        Me.grpWindows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpWindows.Location = New System.Drawing.Point(5, 155)
        Me.grpWindows.Margin = New System.Windows.Forms.Padding(5)
        Me.grpWindows.Name = "grpWindows"
        Me.grpWindows.Size = New System.Drawing.Size(346, 359)
        Me.grpWindows.TabIndex = 1
        Me.grpWindows.TabStop = False
        Me.grpWindows.Text = "Available Windows"
        '
        'tvwWindows
        '
        Me.tvwWindows.AllowDrop = True
        Me.tvwWindows.BackColor = System.Drawing.SystemColors.Window
        Me.tvwWindows.Columns.Add(Me.tcZones)
        Me.tvwWindows.DefaultToolTipProvider = Nothing
        Me.tvwWindows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwWindows.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwWindows.FullRowSelect = True
        Me.tvwWindows.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwWindows.Location = New System.Drawing.Point(3, 16)
        Me.tvwWindows.Model = Nothing
        Me.tvwWindows.Name = "tvwWindows"
        Me.tvwWindows.NodeControls.Add(Me.NodeIcon1)
        Me.tvwWindows.NodeControls.Add(Me.NodeTextBox1)
        Me.tvwWindows.SelectedNode = Nothing
        Me.tvwWindows.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwWindows.Size = New System.Drawing.Size(340, 340)
        Me.tvwWindows.TabIndex = 0
        Me.tvwWindows.UseColumns = True
        '
        'tcZones
        '
        Me.tcZones.Header = "Windows"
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
        'grpReportWindows
        '
        Me.grpReportWindows.Controls.Add(Me.tlpReport)
        Me.grpReportWindows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportWindows.Location = New System.Drawing.Point(361, 155)
        Me.grpReportWindows.Margin = New System.Windows.Forms.Padding(5)
        Me.grpReportWindows.Name = "grpReportWindows"
        Me.grpReportWindows.Size = New System.Drawing.Size(346, 359)
        Me.grpReportWindows.TabIndex = 2
        Me.grpReportWindows.TabStop = False
        Me.grpReportWindows.Text = "Windows to be used in Report"
        '
        'tlpReport
        '
        Me.tlpReport.ColumnCount = 3
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 75.0!))
        Me.tlpReport.Controls.Add(Me.tvwReportWindows, 0, 0)
        Me.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReport.Location = New System.Drawing.Point(3, 16)
        Me.tlpReport.Name = "tlpReport"
        Me.tlpReport.RowCount = 1
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 340.0!))
        Me.tlpReport.Size = New System.Drawing.Size(340, 340)
        Me.tlpReport.TabIndex = 1
        '
        'tvwReportWindows
        '
        Me.tvwReportWindows.AllowDrop = True
        Me.tvwReportWindows.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportWindows.Columns.Add(Me.tcReport)
        Me.tlpReport.SetColumnSpan(Me.tvwReportWindows, 3)
        Me.tvwReportWindows.DefaultToolTipProvider = Nothing
        Me.tvwReportWindows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportWindows.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportWindows.FullRowSelect = True
        Me.tvwReportWindows.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportWindows.Location = New System.Drawing.Point(3, 3)
        Me.tvwReportWindows.Model = Nothing
        Me.tvwReportWindows.Name = "tvwReportWindows"
        Me.tvwReportWindows.NodeControls.Add(Me.NodeIcon2)
        Me.tvwReportWindows.NodeControls.Add(Me.NodeTextBox2)
        Me.tvwReportWindows.SelectedNode = Nothing
        Me.tvwReportWindows.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportWindows.Size = New System.Drawing.Size(334, 334)
        Me.tvwReportWindows.TabIndex = 0
        Me.tvwReportWindows.UseColumns = True
        '
        'tcReport
        '
        Me.tcReport.Header = "Windows"
        Me.tcReport.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReport.TooltipText = Nothing
        Me.tcReport.Width = 275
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
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel2, 2)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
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
        Me.lblFilter.Size = New System.Drawing.Size(166, 13)
        Me.lblFilter.TabIndex = 0
        Me.lblFilter.Text = "Filter Windows by Window Name:"
        '
        'txtFilter
        '
        Me.txtFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilter.Location = New System.Drawing.Point(193, 3)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(510, 20)
        Me.txtFilter.TabIndex = 1
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "zonegroup")
        Me.imgs.Images.SetKeyName(1, "zone")
        Me.imgs.Images.SetKeyName(2, "tsddoc")
        Me.imgs.Images.SetKeyName(3, "t3dIcon")
        Me.imgs.Images.SetKeyName(4, "Window")
        '
        'pnlWindowGroupReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Name = "pnlWindowGroupReport"
        Me.Size = New System.Drawing.Size(712, 519)
        Me.tlpZones.ResumeLayout(False)
        Me.tlpZones.PerformLayout()
        Me.grpWindows.ResumeLayout(False)
        Me.grpReportWindows.ResumeLayout(False)
        Me.tlpReport.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpZones As TableLayoutPanel
    Friend WithEvents lblDesc As Label
    Friend WithEvents grpWindows As GroupBox
    Friend WithEvents grpReportWindows As GroupBox
    Friend WithEvents imgs As ImageList
    Friend WithEvents tvwWindows As Controls.Tree.TreeViewAdv
    Friend WithEvents tvwReportWindows As Controls.Tree.TreeViewAdv
    Friend WithEvents tcZones As Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon1 As Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox1 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcReport As Controls.Tree.TreeColumn
    Friend WithEvents NodeIcon2 As Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents NodeTextBox2 As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tlpReport As TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents lblFilter As Label
    Friend WithEvents txtFilter As TextBox
End Class
