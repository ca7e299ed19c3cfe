<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class pnlTPDPeakLoads
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbAirsideComps = New System.Windows.Forms.CheckBox()
        Me.cbCompHeating = New System.Windows.Forms.CheckBox()
        Me.cbCompCooling = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbStoreyNames = New System.Windows.Forms.CheckBox()
        Me.cbAirsideDiagrams = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbFilter = New System.Windows.Forms.TextBox()
        Me.tlpTreeViews = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.tvIncluded = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tvExcluded = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tc1 = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ntName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.rbSelectedComps = New System.Windows.Forms.RadioButton()
        Me.rbAllComps = New System.Windows.Forms.RadioButton()
        Me.TC2 = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ntIncName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tlpTreeViews.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cbAirsideComps)
        Me.GroupBox1.Controls.Add(Me.cbCompHeating)
        Me.GroupBox1.Controls.Add(Me.cbCompCooling)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(671, 83)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Result Sections"
        '
        'cbAirsideComps
        '
        Me.cbAirsideComps.AutoSize = True
        Me.cbAirsideComps.Checked = True
        Me.cbAirsideComps.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAirsideComps.Location = New System.Drawing.Point(223, 19)
        Me.cbAirsideComps.Name = "cbAirsideComps"
        Me.cbAirsideComps.Size = New System.Drawing.Size(119, 17)
        Me.cbAirsideComps.TabIndex = 2
        Me.cbAirsideComps.Text = My.Resources.Resources.AirsideComponents
        Me.cbAirsideComps.UseVisualStyleBackColor = True
        '
        'cbCompHeating
        '
        Me.cbCompHeating.AutoSize = True
        Me.cbCompHeating.Checked = True
        Me.cbCompHeating.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCompHeating.Location = New System.Drawing.Point(11, 43)
        Me.cbCompHeating.Name = "cbCompHeating"
        Me.cbCompHeating.Size = New System.Drawing.Size(148, 17)
        Me.cbCompHeating.TabIndex = 1
        Me.cbCompHeating.Text = My.Resources.Resources.ZoneComponentHeating
        Me.cbCompHeating.UseVisualStyleBackColor = True
        '
        'cbCompCooling
        '
        Me.cbCompCooling.AutoSize = True
        Me.cbCompCooling.Checked = True
        Me.cbCompCooling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCompCooling.Location = New System.Drawing.Point(11, 19)
        Me.cbCompCooling.Name = "cbCompCooling"
        Me.cbCompCooling.Size = New System.Drawing.Size(146, 17)
        Me.cbCompCooling.TabIndex = 0
        Me.cbCompCooling.Text = My.Resources.Resources.ZoneComponentCooling
        Me.cbCompCooling.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cbStoreyNames)
        Me.GroupBox2.Controls.Add(Me.cbAirsideDiagrams)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(671, 67)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Other Options"
        '
        'cbStoreyNames
        '
        Me.cbStoreyNames.AutoSize = True
        Me.cbStoreyNames.Checked = True
        Me.cbStoreyNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbStoreyNames.Location = New System.Drawing.Point(218, 30)
        Me.cbStoreyNames.Name = "cbStoreyNames"
        Me.cbStoreyNames.Size = New System.Drawing.Size(92, 17)
        Me.cbStoreyNames.TabIndex = 1
        Me.cbStoreyNames.Text = My.Resources.Resources.StoreyNames
        Me.cbStoreyNames.UseVisualStyleBackColor = True
        '
        'cbAirsideDiagrams
        '
        Me.cbAirsideDiagrams.AutoSize = True
        Me.cbAirsideDiagrams.Checked = True
        Me.cbAirsideDiagrams.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbAirsideDiagrams.Location = New System.Drawing.Point(11, 30)
        Me.cbAirsideDiagrams.Name = "cbAirsideDiagrams"
        Me.cbAirsideDiagrams.Size = New System.Drawing.Size(141, 17)
        Me.cbAirsideDiagrams.TabIndex = 0
        Me.cbAirsideDiagrams.Text = My.Resources.Resources.AirsideSystemDiagrams
        Me.cbAirsideDiagrams.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.tbFilter)
        Me.GroupBox3.Controls.Add(Me.tlpTreeViews)
        Me.GroupBox3.Controls.Add(Me.rbSelectedComps)
        Me.GroupBox3.Controls.Add(Me.rbAllComps)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 177)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(671, 472)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Included Zones"
        '
        'tbFilter
        '
        Me.tbFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilter.Enabled = False
        Me.tbFilter.Location = New System.Drawing.Point(14, 41)
        Me.tbFilter.Name = "tbFilter"
        Me.tbFilter.Size = New System.Drawing.Size(648, 20)
        Me.tbFilter.TabIndex = 2
        '
        'tlpTreeViews
        '
        Me.tlpTreeViews.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpTreeViews.ColumnCount = 2
        Me.tlpTreeViews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.92966!))
        Me.tlpTreeViews.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.07034!))
        Me.tlpTreeViews.Controls.Add(Me.GroupBox5, 0, 0)
        Me.tlpTreeViews.Controls.Add(Me.GroupBox4, 0, 0)
        Me.tlpTreeViews.Location = New System.Drawing.Point(11, 64)
        Me.tlpTreeViews.Name = "tlpTreeViews"
        Me.tlpTreeViews.RowCount = 1
        Me.tlpTreeViews.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTreeViews.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTreeViews.Size = New System.Drawing.Size(654, 402)
        Me.tlpTreeViews.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.tvIncluded)
        Me.GroupBox5.Location = New System.Drawing.Point(322, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(329, 396)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Included"
        '
        'tvIncluded
        '
        Me.tvIncluded.AllowDrop = True
        Me.tvIncluded.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvIncluded.BackColor = System.Drawing.SystemColors.Window
        Me.tvIncluded.Columns.Add(Me.TC2)
        Me.tvIncluded.DefaultToolTipProvider = Nothing
        Me.tvIncluded.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvIncluded.Enabled = False
        Me.tvIncluded.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvIncluded.Location = New System.Drawing.Point(10, 21)
        Me.tvIncluded.Model = Nothing
        Me.tvIncluded.Name = "tvIncluded"
        Me.tvIncluded.NodeControls.Add(Me.ntIncName)
        Me.tvIncluded.SelectedNode = Nothing
        Me.tvIncluded.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvIncluded.Size = New System.Drawing.Size(304, 358)
        Me.tvIncluded.TabIndex = 1
        Me.tvIncluded.Text = "TreeViewAdv3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.tvExcluded)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(313, 396)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Excluded"
        '
        'tvExcluded
        '
        Me.tvExcluded.AllowDrop = True
        Me.tvExcluded.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvExcluded.BackColor = System.Drawing.SystemColors.Window
        Me.tvExcluded.Columns.Add(Me.tc1)
        Me.tvExcluded.DefaultToolTipProvider = Nothing
        Me.tvExcluded.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvExcluded.Enabled = False
        Me.tvExcluded.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvExcluded.Location = New System.Drawing.Point(10, 21)
        Me.tvExcluded.Model = Nothing
        Me.tvExcluded.Name = "tvExcluded"
        Me.tvExcluded.NodeControls.Add(Me.ntName)
        Me.tvExcluded.SelectedNode = Nothing
        Me.tvExcluded.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvExcluded.Size = New System.Drawing.Size(288, 358)
        Me.tvExcluded.TabIndex = 1
        Me.tvExcluded.Text = "TreeViewAdv1"
        '
        'tc1
        '
        Me.tc1.Header = ""
        Me.tc1.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tc1.TooltipText = Nothing
        Me.tc1.Width = 200
        '
        'ntName
        '
        Me.ntName.DataPropertyName = "Name"
        Me.ntName.IncrementalSearchEnabled = True
        Me.ntName.LeftMargin = 3
        Me.ntName.ParentColumn = Me.tc1
        '
        'rbSelectedComps
        '
        Me.rbSelectedComps.AutoSize = True
        Me.rbSelectedComps.Location = New System.Drawing.Point(218, 19)
        Me.rbSelectedComps.Name = "rbSelectedComps"
        Me.rbSelectedComps.Size = New System.Drawing.Size(129, 17)
        Me.rbSelectedComps.TabIndex = 0
        Me.rbSelectedComps.Text = My.Resources.Resources.SelectedComponents
        Me.rbSelectedComps.UseVisualStyleBackColor = True
        '
        'rbAllComps
        '
        Me.rbAllComps.AutoSize = True
        Me.rbAllComps.Checked = True
        Me.rbAllComps.Location = New System.Drawing.Point(11, 19)
        Me.rbAllComps.Name = "rbAllComps"
        Me.rbAllComps.Size = New System.Drawing.Size(98, 17)
        Me.rbAllComps.TabIndex = 0
        Me.rbAllComps.TabStop = True
        Me.rbAllComps.Text = My.Resources.Resources.AllComponents
        Me.rbAllComps.UseVisualStyleBackColor = True
        '
        'TC2
        '
        Me.TC2.Header = ""
        Me.TC2.SortOrder = System.Windows.Forms.SortOrder.None
        Me.TC2.TooltipText = Nothing
        Me.TC2.Width = 200
        '
        'ntIncName
        '
        Me.ntIncName.DataPropertyName = "Name"
        Me.ntIncName.IncrementalSearchEnabled = True
        Me.ntIncName.LeftMargin = 3
        Me.ntIncName.ParentColumn = Me.TC2
        '
        'pnlTPDPeakLoads
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "pnlTPDPeakLoads"
        Me.Size = New System.Drawing.Size(702, 664)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.tlpTreeViews.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cbAirsideComps As CheckBox
    Friend WithEvents cbCompHeating As CheckBox
    Friend WithEvents cbCompCooling As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents cbStoreyNames As CheckBox
    Friend WithEvents cbAirsideDiagrams As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rbSelectedComps As RadioButton
    Friend WithEvents rbAllComps As RadioButton
    Friend WithEvents tbFilter As TextBox
    Friend WithEvents tlpTreeViews As TableLayoutPanel
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents tvIncluded As Controls.Tree.TreeViewAdv
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents tvExcluded As Controls.Tree.TreeViewAdv
    Friend WithEvents tc1 As Controls.Tree.TreeColumn
    Friend WithEvents ntName As Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents TC2 As Controls.Tree.TreeColumn
    Friend WithEvents ntIncName As Controls.Tree.NodeControls.NodeTextBox
End Class
