Imports CYDAFEN.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pnlTSDZoneLoadBreakdown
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
        Me.gpbxReportOptions = New System.Windows.Forms.GroupBox()
        Me.lblRightClickForMore = New System.Windows.Forms.Label()
        Me.tbPrecondDays = New System.Windows.Forms.TextBox()
        Me.lblPreconditioningDays = New System.Windows.Forms.Label()
        Me.cbFullYear = New System.Windows.Forms.CheckBox()
        Me.gpbxZoneSelection = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.textfilter = New System.Windows.Forms.TextBox()
        Me.gpbxAvailableZones = New System.Windows.Forms.GroupBox()
        Me.tvExcluded = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.cZoneNameExc = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ntZoneName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ntName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.gbpxZonesToBeUsed = New System.Windows.Forms.GroupBox()
        Me.tvIncluded = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.cZoneName = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.cDay = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.cHour = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ntZoneNameInc = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ntZoneGroupNameInc = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ntDay = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ntSelectedHour = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.lblFilterZonesName = New System.Windows.Forms.Label()
        Me.pb1 = New System.Windows.Forms.ProgressBar()
        Me.progressText = New System.Windows.Forms.Label()
        Me.cms1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmSetDayHour = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmPeakHeating = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmPeakCooling = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gpbxReportOptions.SuspendLayout()
        Me.gpbxZoneSelection.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gpbxAvailableZones.SuspendLayout()
        Me.gbpxZonesToBeUsed.SuspendLayout()
        Me.cms1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbxReportOptions
        '
        Me.gpbxReportOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbxReportOptions.Controls.Add(Me.lblRightClickForMore)
        Me.gpbxReportOptions.Controls.Add(Me.tbPrecondDays)
        Me.gpbxReportOptions.Controls.Add(Me.lblPreconditioningDays)
        Me.gpbxReportOptions.Controls.Add(Me.cbFullYear)
        Me.gpbxReportOptions.Location = New System.Drawing.Point(9, 2)
        Me.gpbxReportOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.gpbxReportOptions.Name = "gpbxReportOptions"
        Me.gpbxReportOptions.Padding = New System.Windows.Forms.Padding(2)
        Me.gpbxReportOptions.Size = New System.Drawing.Size(926, 70)
        Me.gpbxReportOptions.TabIndex = 0
        Me.gpbxReportOptions.TabStop = False
        Me.gpbxReportOptions.Text = "Report Options"
        '
        'lblRightClickForMore
        '
        Me.lblRightClickForMore.AutoSize = True
        Me.lblRightClickForMore.Location = New System.Drawing.Point(18, 49)
        Me.lblRightClickForMore.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblRightClickForMore.Name = "lblRightClickForMore"
        Me.lblRightClickForMore.Size = New System.Drawing.Size(563, 13)
        Me.lblRightClickForMore.TabIndex = 3
        Me.lblRightClickForMore.Text = "By default, the report selects the day with the highest heating demand. You can r" & _
    "ight click on a zone for more options. "
        '
        'tbPrecondDays
        '
        Me.tbPrecondDays.Location = New System.Drawing.Point(295, 21)
        Me.tbPrecondDays.Margin = New System.Windows.Forms.Padding(2)
        Me.tbPrecondDays.Name = "tbPrecondDays"
        Me.tbPrecondDays.Size = New System.Drawing.Size(56, 20)
        Me.tbPrecondDays.TabIndex = 2
        Me.tbPrecondDays.Text = "365"
        '
        'lblPreconditioningDays
        '
        Me.lblPreconditioningDays.AutoSize = True
        Me.lblPreconditioningDays.Location = New System.Drawing.Point(181, 24)
        Me.lblPreconditioningDays.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPreconditioningDays.Name = "lblPreconditioningDays"
        Me.lblPreconditioningDays.Size = New System.Drawing.Size(110, 13)
        Me.lblPreconditioningDays.TabIndex = 1
        Me.lblPreconditioningDays.Text = "Preconditioning Days:"
        '
        'cbFullYear
        '
        Me.cbFullYear.AutoSize = True
        Me.cbFullYear.Location = New System.Drawing.Point(21, 23)
        Me.cbFullYear.Margin = New System.Windows.Forms.Padding(2)
        Me.cbFullYear.Name = "cbFullYear"
        Me.cbFullYear.Size = New System.Drawing.Size(118, 17)
        Me.cbFullYear.TabIndex = 0
        Me.cbFullYear.Text = "Full Year Simulation"
        Me.cbFullYear.UseVisualStyleBackColor = True
        '
        'gpbxZoneSelection
        '
        Me.gpbxZoneSelection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpbxZoneSelection.Controls.Add(Me.TableLayoutPanel1)
        Me.gpbxZoneSelection.Location = New System.Drawing.Point(9, 76)
        Me.gpbxZoneSelection.Margin = New System.Windows.Forms.Padding(2)
        Me.gpbxZoneSelection.Name = "gpbxZoneSelection"
        Me.gpbxZoneSelection.Padding = New System.Windows.Forms.Padding(2)
        Me.gpbxZoneSelection.Size = New System.Drawing.Size(930, 610)
        Me.gpbxZoneSelection.TabIndex = 1
        Me.gpbxZoneSelection.TabStop = False
        Me.gpbxZoneSelection.Text = "Zone Selection"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.05875!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.94125!))
        Me.TableLayoutPanel1.Controls.Add(Me.textfilter, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.gpbxAvailableZones, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbpxZonesToBeUsed, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFilterZonesName, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 17)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 4.847645!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 95.15235!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(923, 589)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'textfilter
        '
        Me.textfilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.textfilter, 2)
        Me.textfilter.Location = New System.Drawing.Point(142, 2)
        Me.textfilter.Margin = New System.Windows.Forms.Padding(2)
        Me.textfilter.Name = "textfilter"
        Me.textfilter.Size = New System.Drawing.Size(779, 20)
        Me.textfilter.TabIndex = 1
        '
        'gpbxAvailableZones
        '
        Me.gpbxAvailableZones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.gpbxAvailableZones, 2)
        Me.gpbxAvailableZones.Controls.Add(Me.tvExcluded)
        Me.gpbxAvailableZones.Location = New System.Drawing.Point(2, 30)
        Me.gpbxAvailableZones.Margin = New System.Windows.Forms.Padding(2)
        Me.gpbxAvailableZones.Name = "gpbxAvailableZones"
        Me.gpbxAvailableZones.Padding = New System.Windows.Forms.Padding(2)
        Me.gpbxAvailableZones.Size = New System.Drawing.Size(434, 557)
        Me.gpbxAvailableZones.TabIndex = 2
        Me.gpbxAvailableZones.TabStop = False
        Me.gpbxAvailableZones.Text = "Available Zones"
        '
        'tvExcluded
        '
        Me.tvExcluded.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvExcluded.BackColor = System.Drawing.SystemColors.Window
        Me.tvExcluded.Columns.Add(Me.cZoneNameExc)
        Me.tvExcluded.DefaultToolTipProvider = Nothing
        Me.tvExcluded.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvExcluded.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvExcluded.Location = New System.Drawing.Point(3, 17)
        Me.tvExcluded.Margin = New System.Windows.Forms.Padding(2)
        Me.tvExcluded.Model = Nothing
        Me.tvExcluded.Name = "tvExcluded"
        Me.tvExcluded.NodeControls.Add(Me.ntZoneName)
        Me.tvExcluded.NodeControls.Add(Me.ntName)
        Me.tvExcluded.SelectedNode = Nothing
        Me.tvExcluded.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvExcluded.Size = New System.Drawing.Size(432, 539)
        Me.tvExcluded.TabIndex = 0
        Me.tvExcluded.Text = "TreeViewAdv1"
        Me.tvExcluded.UseColumns = True
        '
        'cZoneNameExc
        '
        Me.cZoneNameExc.Header = "Zone Name"
        Me.cZoneNameExc.SortOrder = System.Windows.Forms.SortOrder.None
        Me.cZoneNameExc.TooltipText = Nothing
        Me.cZoneNameExc.Width = 400
        '
        'ntZoneName
        '
        Me.ntZoneName.DataPropertyName = "ZoneName"
        Me.ntZoneName.IncrementalSearchEnabled = True
        Me.ntZoneName.LeftMargin = 3
        Me.ntZoneName.ParentColumn = Me.cZoneNameExc
        '
        'ntName
        '
        Me.ntName.DataPropertyName = "Name"
        Me.ntName.IncrementalSearchEnabled = True
        Me.ntName.LeftMargin = 3
        Me.ntName.ParentColumn = Me.cZoneNameExc
        '
        'gbpxZonesToBeUsed
        '
        Me.gbpxZonesToBeUsed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbpxZonesToBeUsed.Controls.Add(Me.tvIncluded)
        Me.gbpxZonesToBeUsed.Location = New System.Drawing.Point(440, 30)
        Me.gbpxZonesToBeUsed.Margin = New System.Windows.Forms.Padding(2)
        Me.gbpxZonesToBeUsed.Name = "gbpxZonesToBeUsed"
        Me.gbpxZonesToBeUsed.Padding = New System.Windows.Forms.Padding(2)
        Me.gbpxZonesToBeUsed.Size = New System.Drawing.Size(481, 557)
        Me.gbpxZonesToBeUsed.TabIndex = 3
        Me.gbpxZonesToBeUsed.TabStop = False
        Me.gbpxZonesToBeUsed.Text = "Zones to be used in Report"
        '
        'tvIncluded
        '
        Me.tvIncluded.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvIncluded.BackColor = System.Drawing.SystemColors.Window
        Me.tvIncluded.Columns.Add(Me.cZoneName)
        Me.tvIncluded.Columns.Add(Me.cDay)
        Me.tvIncluded.Columns.Add(Me.cHour)
        Me.tvIncluded.DefaultToolTipProvider = Nothing
        Me.tvIncluded.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvIncluded.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvIncluded.Location = New System.Drawing.Point(3, 17)
        Me.tvIncluded.Margin = New System.Windows.Forms.Padding(2)
        Me.tvIncluded.Model = Nothing
        Me.tvIncluded.Name = "tvIncluded"
        Me.tvIncluded.NodeControls.Add(Me.ntZoneNameInc)
        Me.tvIncluded.NodeControls.Add(Me.ntZoneGroupNameInc)
        Me.tvIncluded.NodeControls.Add(Me.ntDay)
        Me.tvIncluded.NodeControls.Add(Me.ntSelectedHour)
        Me.tvIncluded.SelectedNode = Nothing
        Me.tvIncluded.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvIncluded.Size = New System.Drawing.Size(477, 539)
        Me.tvIncluded.TabIndex = 0
        Me.tvIncluded.Text = "TreeViewAdv2"
        Me.tvIncluded.UseColumns = True
        '
        'cZoneName
        '
        Me.cZoneName.Header = "Zone Name"
        Me.cZoneName.SortOrder = System.Windows.Forms.SortOrder.None
        Me.cZoneName.TooltipText = Nothing
        Me.cZoneName.Width = 200
        '
        'cDay
        '
        Me.cDay.Header = "Day"
        Me.cDay.SortOrder = System.Windows.Forms.SortOrder.None
        Me.cDay.TooltipText = Nothing
        Me.cDay.Width = 100
        '
        'cHour
        '
        Me.cHour.Header = "Hour"
        Me.cHour.SortOrder = System.Windows.Forms.SortOrder.None
        Me.cHour.TooltipText = Nothing
        Me.cHour.Width = 100
        '
        'ntZoneNameInc
        '
        Me.ntZoneNameInc.DataPropertyName = "ZoneName"
        Me.ntZoneNameInc.IncrementalSearchEnabled = True
        Me.ntZoneNameInc.LeftMargin = 3
        Me.ntZoneNameInc.ParentColumn = Me.cZoneName
        '
        'ntZoneGroupNameInc
        '
        Me.ntZoneGroupNameInc.DataPropertyName = "Name"
        Me.ntZoneGroupNameInc.IncrementalSearchEnabled = True
        Me.ntZoneGroupNameInc.LeftMargin = 3
        Me.ntZoneGroupNameInc.ParentColumn = Me.cZoneName
        '
        'ntDay
        '
        Me.ntDay.DataPropertyName = "SelectedDayStr"
        Me.ntDay.IncrementalSearchEnabled = True
        Me.ntDay.LeftMargin = 3
        Me.ntDay.ParentColumn = Me.cDay
        '
        'ntSelectedHour
        '
        Me.ntSelectedHour.DataPropertyName = "SelectedHourStr"
        Me.ntSelectedHour.IncrementalSearchEnabled = True
        Me.ntSelectedHour.LeftMargin = 3
        Me.ntSelectedHour.ParentColumn = Me.cHour
        '
        'lblFilterZonesName
        '
        Me.lblFilterZonesName.AutoSize = True
        Me.lblFilterZonesName.Location = New System.Drawing.Point(2, 0)
        Me.lblFilterZonesName.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFilterZonesName.Name = "lblFilterZonesName"
        Me.lblFilterZonesName.Size = New System.Drawing.Size(106, 13)
        Me.lblFilterZonesName.TabIndex = 0
        Me.lblFilterZonesName.Text = "Filter zones by name:"
        '
        'pb1
        '
        Me.pb1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pb1.Location = New System.Drawing.Point(16, 688)
        Me.pb1.Margin = New System.Windows.Forms.Padding(2)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(186, 23)
        Me.pb1.TabIndex = 2
        '
        'progressText
        '
        Me.progressText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.progressText.Location = New System.Drawing.Point(272, 688)
        Me.progressText.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.progressText.Name = "progressText"
        Me.progressText.Size = New System.Drawing.Size(303, 23)
        Me.progressText.TabIndex = 3
        Me.progressText.Text = "Simulating day 245..."
        Me.progressText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cms1
        '
        Me.cms1.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.cms1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmSetDayHour, Me.tmPeakHeating, Me.tmPeakCooling})
        Me.cms1.Name = "cms1"
        Me.cms1.Size = New System.Drawing.Size(152, 70)
        '
        'tmSetDayHour
        '
        Me.tmSetDayHour.Name = "tmSetDayHour"
        Me.tmSetDayHour.Size = New System.Drawing.Size(151, 22)
        Me.tmSetDayHour.Text = "Set Day / Hour"
        '
        'tmPeakHeating
        '
        Me.tmPeakHeating.Name = "tmPeakHeating"
        Me.tmPeakHeating.Size = New System.Drawing.Size(151, 22)
        Me.tmPeakHeating.Text = "Peak Heating"
        '
        'tmPeakCooling
        '
        Me.tmPeakCooling.Name = "tmPeakCooling"
        Me.tmPeakCooling.Size = New System.Drawing.Size(151, 22)
        Me.tmPeakCooling.Text = "Peak Cooling"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(206, 688)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'pnlTSDZoneLoadBreakdown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.progressText)
        Me.Controls.Add(Me.pb1)
        Me.Controls.Add(Me.gpbxZoneSelection)
        Me.Controls.Add(Me.gpbxReportOptions)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "pnlTSDZoneLoadBreakdown"
        Me.Size = New System.Drawing.Size(941, 716)
        Me.gpbxReportOptions.ResumeLayout(False)
        Me.gpbxReportOptions.PerformLayout()
        Me.gpbxZoneSelection.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.gpbxAvailableZones.ResumeLayout(False)
        Me.gbpxZonesToBeUsed.ResumeLayout(False)
        Me.cms1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gpbxReportOptions As System.Windows.Forms.GroupBox
    Friend WithEvents gpbxZoneSelection As System.Windows.Forms.GroupBox
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents progressText As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblFilterZonesName As System.Windows.Forms.Label
    Friend WithEvents textfilter As System.Windows.Forms.TextBox
    Friend WithEvents gpbxAvailableZones As System.Windows.Forms.GroupBox
    Friend WithEvents gbpxZonesToBeUsed As System.Windows.Forms.GroupBox
    Friend WithEvents tvExcluded As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents tbPrecondDays As TextBox
    Friend WithEvents lblPreconditioningDays As Label
    Friend WithEvents cbFullYear As CheckBox
    Friend WithEvents cZoneName As Tree.TreeColumn
    Friend WithEvents cDay As Tree.TreeColumn
    Friend WithEvents cHour As Tree.TreeColumn
    Protected Friend WithEvents tvIncluded As Tree.TreeViewAdv
    Friend WithEvents cZoneNameExc As Tree.TreeColumn
    Friend WithEvents lblRightClickForMore As Label
    Friend WithEvents ntZoneName As Tree.NodeControls.NodeTextBox
    Friend WithEvents cms1 As ContextMenuStrip
    Friend WithEvents tmSetDayHour As ToolStripMenuItem
    Friend WithEvents tmPeakHeating As ToolStripMenuItem
    Friend WithEvents tmPeakCooling As ToolStripMenuItem
    Friend WithEvents ntName As Tree.NodeControls.NodeTextBox
    Friend WithEvents ntZoneNameInc As Tree.NodeControls.NodeTextBox
    Friend WithEvents ntZoneGroupNameInc As Tree.NodeControls.NodeTextBox
    Friend WithEvents ntDay As Tree.NodeControls.NodeTextBox
    Friend WithEvents ntSelectedHour As Tree.NodeControls.NodeTextBox
    Friend WithEvents btnCancel As Button
End Class
