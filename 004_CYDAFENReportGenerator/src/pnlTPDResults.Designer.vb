Imports CYDAFEN.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTPDResults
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlTPDResults))
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwOptions = New Tree.TreeViewAdv()
        Me.tcChart = New Tree.TreeColumn()
        Me.tcTime = New Tree.TreeColumn()
        Me.tcOutput = New Tree.TreeColumn()
        Me.nodName = New Tree.NodeControls.NodeTextBox()
        Me.nodTime = New Tree.NodeControls.NodeComboBox()
        Me.nodExport = New Tree.NodeControls.NodeCheckBox()
        Me.grpOrientation = New System.Windows.Forms.GroupBox()
        Me.tlpLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.radLandscape = New System.Windows.Forms.RadioButton()
        Me.radPortrait = New System.Windows.Forms.RadioButton()
        Me.picOrientation = New System.Windows.Forms.PictureBox()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.tlpOptions.SuspendLayout()
        Me.grpOrientation.SuspendLayout()
        Me.tlpLayout.SuspendLayout()
        CType(Me.picOrientation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpOptions
        '
        Me.tlpOptions.ColumnCount = 3
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 420.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpOptions.Controls.Add(Me.tvwOptions, 1, 2)
        Me.tlpOptions.Controls.Add(Me.grpOrientation, 1, 1)
        Me.tlpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptions.Location = New System.Drawing.Point(0, 0)
        Me.tlpOptions.Name = "tlpOptions"
        Me.tlpOptions.RowCount = 4
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 135.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOptions.Size = New System.Drawing.Size(618, 457)
        Me.tlpOptions.TabIndex = 0
        '
        'tvwOptions
        '
        Me.tvwOptions.BackColor = System.Drawing.SystemColors.Window
        Me.tvwOptions.Columns.Add(Me.tcChart)
        Me.tvwOptions.Columns.Add(Me.tcTime)
        Me.tvwOptions.Columns.Add(Me.tcOutput)
        Me.tvwOptions.DefaultToolTipProvider = Nothing
        Me.tvwOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwOptions.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwOptions.FullRowSelect = True
        Me.tvwOptions.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwOptions.Location = New System.Drawing.Point(102, 178)
        Me.tvwOptions.Model = Nothing
        Me.tvwOptions.Name = "tvwOptions"
        Me.tvwOptions.NodeControls.Add(Me.nodName)
        Me.tvwOptions.NodeControls.Add(Me.nodTime)
        Me.tvwOptions.NodeControls.Add(Me.nodExport)
        Me.tvwOptions.SelectedNode = Nothing
        Me.tvwOptions.ShowLines = False
        Me.tvwOptions.Size = New System.Drawing.Size(414, 194)
        Me.tvwOptions.TabIndex = 1
        Me.tvwOptions.Text = "TreeViewAdv1"
        Me.tvwOptions.UseColumns = True
        '
        'tcChart
        '
        Me.tcChart.Header = "Chart"
        Me.tcChart.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcChart.TooltipText = Nothing
        Me.tcChart.Width = 250
        '
        'tcTime
        '
        Me.tcTime.Header = "Timescale"
        Me.tcTime.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcTime.TooltipText = Nothing
        Me.tcTime.Width = 100
        '
        'tcOutput
        '
        Me.tcOutput.Header = "Output"
        Me.tcOutput.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcOutput.TooltipText = Nothing
        '
        'nodName
        '
        Me.nodName.DataPropertyName = "Text"
        Me.nodName.EditEnabled = False
        Me.nodName.IncrementalSearchEnabled = True
        Me.nodName.LeftMargin = 3
        Me.nodName.ParentColumn = Me.tcChart
        '
        'nodTime
        '
        Me.nodTime.DataPropertyName = "Time"
        Me.nodTime.DropDownItems.Add("Annual")
        Me.nodTime.DropDownItems.Add("Monthly")
        Me.nodTime.DropDownItems.Add("Weekly")
        Me.nodTime.DropDownItems.Add("Daily")
        Me.nodTime.DropDownItems.Add("Hourly")
        Me.nodTime.EditOnClick = True
        Me.nodTime.IncrementalSearchEnabled = True
        Me.nodTime.LeftMargin = 3
        Me.nodTime.ParentColumn = Me.tcTime
        '
        'nodExport
        '
        Me.nodExport.DataPropertyName = "Export"
        Me.nodExport.LeftMargin = 0
        Me.nodExport.ParentColumn = Me.tcOutput
        '
        'grpOrientation
        '
        Me.grpOrientation.Controls.Add(Me.tlpLayout)
        Me.grpOrientation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpOrientation.Location = New System.Drawing.Point(102, 43)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.Size = New System.Drawing.Size(414, 129)
        Me.grpOrientation.TabIndex = 2
        Me.grpOrientation.TabStop = False
        Me.grpOrientation.Text = "Orientation"
        '
        'tlpLayout
        '
        Me.tlpLayout.ColumnCount = 2
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpLayout.Controls.Add(Me.radLandscape, 0, 0)
        Me.tlpLayout.Controls.Add(Me.radPortrait, 0, 1)
        Me.tlpLayout.Controls.Add(Me.picOrientation, 1, 0)
        Me.tlpLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLayout.Location = New System.Drawing.Point(3, 16)
        Me.tlpLayout.Name = "tlpLayout"
        Me.tlpLayout.RowCount = 2
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpLayout.Size = New System.Drawing.Size(408, 110)
        Me.tlpLayout.TabIndex = 0
        '
        'radLandscape
        '
        Me.radLandscape.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radLandscape.AutoSize = True
        Me.radLandscape.Checked = True
        Me.radLandscape.Location = New System.Drawing.Point(20, 16)
        Me.radLandscape.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.radLandscape.Name = "radLandscape"
        Me.radLandscape.Size = New System.Drawing.Size(181, 17)
        Me.radLandscape.TabIndex = 0
        Me.radLandscape.TabStop = True
        Me.radLandscape.Text = "One Chart per Page (Landscape)"
        Me.radLandscape.UseVisualStyleBackColor = True
        '
        'radPortrait
        '
        Me.radPortrait.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radPortrait.AutoSize = True
        Me.radPortrait.Location = New System.Drawing.Point(20, 71)
        Me.radPortrait.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.radPortrait.Name = "radPortrait"
        Me.radPortrait.Size = New System.Drawing.Size(166, 17)
        Me.radPortrait.TabIndex = 1
        Me.radPortrait.Text = "Two Charts per page (Portrait)"
        Me.radPortrait.UseVisualStyleBackColor = True
        '
        'picOrientation
        '
        Me.picOrientation.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picOrientation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picOrientation.ImageLocation = ""
        Me.picOrientation.Location = New System.Drawing.Point(301, 3)
        Me.picOrientation.Name = "picOrientation"
        Me.tlpLayout.SetRowSpan(Me.picOrientation, 2)
        Me.picOrientation.Size = New System.Drawing.Size(104, 104)
        Me.picOrientation.TabIndex = 2
        Me.picOrientation.TabStop = False
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "landscape")
        Me.imgs.Images.SetKeyName(1, "portrait")
        '
        'pnlTPDResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpOptions)
        Me.Name = "pnlTPDResults"
        Me.Size = New System.Drawing.Size(618, 457)
        Me.tlpOptions.ResumeLayout(False)
        Me.grpOrientation.ResumeLayout(False)
        Me.tlpLayout.ResumeLayout(False)
        Me.tlpLayout.PerformLayout()
        CType(Me.picOrientation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents radLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents radPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents tvwOptions As Tree.TreeViewAdv
    Friend WithEvents tcChart As Tree.TreeColumn
    Friend WithEvents tcTime As Tree.TreeColumn
    Friend WithEvents tcOutput As Tree.TreeColumn
    Friend WithEvents nodName As Tree.NodeControls.NodeTextBox
    Friend WithEvents nodTime As Tree.NodeControls.NodeComboBox
    Friend WithEvents nodExport As Tree.NodeControls.NodeCheckBox
    Friend WithEvents grpOrientation As System.Windows.Forms.GroupBox
    Friend WithEvents picOrientation As System.Windows.Forms.PictureBox
    Friend WithEvents imgs As System.Windows.Forms.ImageList

End Class
