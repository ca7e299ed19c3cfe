<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class pnlCBDM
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pnlCBDM))
        Me.tlpZones = New System.Windows.Forms.TableLayoutPanel()
        Me.grpZones = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcName = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcCalcType = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ndIcon = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.ndName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ndType = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.CalcsList = New System.Windows.Forms.ComboBox()
        Me.grpReportZones = New System.Windows.Forms.GroupBox()
        Me.tlpReport = New System.Windows.Forms.TableLayoutPanel()
        Me.tvwReportZones = New CYDAFEN.Controls.Tree.TreeViewAdv()
        Me.tcName2 = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.tcImage = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.ico2 = New CYDAFEN.Controls.Tree.NodeControls.NodeIcon()
        Me.ntName = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.ntImage = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbxTimeFraction = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbCompliant = New System.Windows.Forms.RadioButton()
        Me.rbDFa = New System.Windows.Forms.RadioButton()
        Me.rbUDIe = New System.Windows.Forms.RadioButton()
        Me.rbUDIt = New System.Windows.Forms.RadioButton()
        Me.rbUDIa = New System.Windows.Forms.RadioButton()
        Me.rbUDIs = New System.Windows.Forms.RadioButton()
        Me.chkbxImgAutomatic = New System.Windows.Forms.CheckBox()
        Me.cmsRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PreviewImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetImageToolstrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetImagesFromFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ttTimeFraction = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpZones.SuspendLayout()
        Me.grpZones.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpReportZones.SuspendLayout()
        Me.tlpReport.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.cmsRightClick.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpZones
        '
        Me.tlpZones.ColumnCount = 2
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpZones.Controls.Add(Me.grpZones, 0, 1)
        Me.tlpZones.Controls.Add(Me.grpReportZones, 1, 1)
        Me.tlpZones.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.tlpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpZones.Location = New System.Drawing.Point(0, 0)
        Me.tlpZones.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpZones.Name = "tlpZones"
        Me.tlpZones.RowCount = 2
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpZones.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.tlpZones.Size = New System.Drawing.Size(949, 639)
        Me.tlpZones.TabIndex = 1
        '
        'grpZones
        '
        Me.grpZones.Controls.Add(Me.TableLayoutPanel1)
        Me.grpZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpZones.Location = New System.Drawing.Point(7, 67)
        Me.grpZones.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.grpZones.Name = "grpZones"
        Me.grpZones.Padding = New System.Windows.Forms.Padding(4)
        Me.grpZones.Size = New System.Drawing.Size(460, 566)
        Me.grpZones.TabIndex = 1
        Me.grpZones.TabStop = False
        Me.grpZones.Text = "Available Results"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.tvwZones, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CalcsList, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 24)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(444, 536)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'tvwZones
        '
        Me.tvwZones.AllowDrop = True
        Me.tvwZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwZones.Columns.Add(Me.tcName)
        Me.tvwZones.Columns.Add(Me.tcCalcType)
        Me.tvwZones.DefaultToolTipProvider = Nothing
        Me.tvwZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwZones.FullRowSelect = True
        Me.tvwZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwZones.Location = New System.Drawing.Point(4, 28)
        Me.tvwZones.Margin = New System.Windows.Forms.Padding(4)
        Me.tvwZones.Model = Nothing
        Me.tvwZones.Name = "tvwZones"
        Me.tvwZones.NodeControls.Add(Me.ndIcon)
        Me.tvwZones.NodeControls.Add(Me.ndName)
        Me.tvwZones.NodeControls.Add(Me.ndType)
        Me.tvwZones.SelectedNode = Nothing
        Me.tvwZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwZones.Size = New System.Drawing.Size(436, 504)
        Me.tvwZones.TabIndex = 2
        Me.tvwZones.UseColumns = True
        '
        'tcName
        '
        Me.tcName.Header = ""
        Me.tcName.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcName.TooltipText = Nothing
        Me.tcName.Width = 300
        '
        'tcCalcType
        '
        Me.tcCalcType.Header = "Type"
        Me.tcCalcType.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcCalcType.TooltipText = Nothing
        Me.tcCalcType.Width = 100
        '
        'ndIcon
        '
        Me.ndIcon.DataPropertyName = "Icon"
        Me.ndIcon.LeftMargin = 1
        Me.ndIcon.ParentColumn = Me.tcName
        '
        'ndName
        '
        Me.ndName.DataPropertyName = "Name"
        Me.ndName.EditEnabled = False
        Me.ndName.IncrementalSearchEnabled = True
        Me.ndName.LeftMargin = 3
        Me.ndName.ParentColumn = Me.tcName
        Me.ndName.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'ndType
        '
        Me.ndType.DataPropertyName = "CalculationType"
        Me.ndType.IncrementalSearchEnabled = True
        Me.ndType.LeftMargin = 3
        Me.ndType.ParentColumn = Me.tcCalcType
        '
        'CalcsList
        '
        Me.CalcsList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalcsList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CalcsList.FormattingEnabled = True
        Me.CalcsList.Location = New System.Drawing.Point(4, 4)
        Me.CalcsList.Margin = New System.Windows.Forms.Padding(4)
        Me.CalcsList.Name = "CalcsList"
        Me.CalcsList.Size = New System.Drawing.Size(436, 24)
        Me.CalcsList.TabIndex = 0
        '
        'grpReportZones
        '
        Me.grpReportZones.Controls.Add(Me.tlpReport)
        Me.grpReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpReportZones.Location = New System.Drawing.Point(481, 67)
        Me.grpReportZones.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.grpReportZones.Name = "grpReportZones"
        Me.grpReportZones.Padding = New System.Windows.Forms.Padding(4)
        Me.grpReportZones.Size = New System.Drawing.Size(461, 566)
        Me.grpReportZones.TabIndex = 2
        Me.grpReportZones.TabStop = False
        Me.grpReportZones.Text = "Results to be used in Report"
        '
        'tlpReport
        '
        Me.tlpReport.ColumnCount = 1
        Me.tlpReport.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.Controls.Add(Me.tvwReportZones, 0, 0)
        Me.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReport.Location = New System.Drawing.Point(4, 19)
        Me.tlpReport.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpReport.Name = "tlpReport"
        Me.tlpReport.RowCount = 1
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReport.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 543.0!))
        Me.tlpReport.Size = New System.Drawing.Size(453, 543)
        Me.tlpReport.TabIndex = 1
        '
        'tvwReportZones
        '
        Me.tvwReportZones.AllowDrop = True
        Me.tvwReportZones.BackColor = System.Drawing.SystemColors.Window
        Me.tvwReportZones.Columns.Add(Me.tcName2)
        Me.tvwReportZones.Columns.Add(Me.tcImage)
        Me.tvwReportZones.DefaultToolTipProvider = Nothing
        Me.tvwReportZones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwReportZones.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvwReportZones.FullRowSelect = True
        Me.tvwReportZones.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvwReportZones.Location = New System.Drawing.Point(4, 4)
        Me.tvwReportZones.Margin = New System.Windows.Forms.Padding(4)
        Me.tvwReportZones.Model = Nothing
        Me.tvwReportZones.Name = "tvwReportZones"
        Me.tvwReportZones.NodeControls.Add(Me.ico2)
        Me.tvwReportZones.NodeControls.Add(Me.ntName)
        Me.tvwReportZones.NodeControls.Add(Me.ntImage)
        Me.tvwReportZones.SelectedNode = Nothing
        Me.tvwReportZones.SelectionMode = CYDAFEN.Controls.Tree.TreeSelectionMode.Multi
        Me.tvwReportZones.Size = New System.Drawing.Size(445, 535)
        Me.tvwReportZones.TabIndex = 0
        Me.tvwReportZones.UseColumns = True
        '
        'tcName2
        '
        Me.tcName2.Header = "Zone"
        Me.tcName2.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcName2.TooltipText = Nothing
        Me.tcName2.Width = 200
        '
        'tcImage
        '
        Me.tcImage.Header = "Image"
        Me.tcImage.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcImage.TooltipText = Nothing
        Me.tcImage.Width = 100
        '
        'ico2
        '
        Me.ico2.DataPropertyName = "Icon"
        Me.ico2.LeftMargin = 1
        Me.ico2.ParentColumn = Me.tcName2
        '
        'ntName
        '
        Me.ntName.DataPropertyName = "Name"
        Me.ntName.EditEnabled = False
        Me.ntName.IncrementalSearchEnabled = True
        Me.ntName.LeftMargin = 3
        Me.ntName.ParentColumn = Me.tcName2
        Me.ntName.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'ntImage
        '
        Me.ntImage.DataPropertyName = "strImage"
        Me.ntImage.EditEnabled = False
        Me.ntImage.IncrementalSearchEnabled = True
        Me.ntImage.LeftMargin = 3
        Me.ntImage.ParentColumn = Me.tcImage
        Me.ntImage.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.tlpZones.SetColumnSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.GroupBox2, 1, 0)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(941, 53)
        Me.TableLayoutPanel3.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbxTimeFraction)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(279, 45)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Daylight Autonomy"
        '
        'tbxTimeFraction
        '
        Me.tbxTimeFraction.Location = New System.Drawing.Point(140, 16)
        Me.tbxTimeFraction.Margin = New System.Windows.Forms.Padding(4)
        Me.tbxTimeFraction.Name = "tbxTimeFraction"
        Me.tbxTimeFraction.Size = New System.Drawing.Size(88, 22)
        Me.tbxTimeFraction.TabIndex = 1
        Me.tbxTimeFraction.Text = "50%"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 20)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Time Fraction"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.rbCompliant)
        Me.GroupBox2.Controls.Add(Me.rbDFa)
        Me.GroupBox2.Controls.Add(Me.rbUDIe)
        Me.GroupBox2.Controls.Add(Me.rbUDIt)
        Me.GroupBox2.Controls.Add(Me.rbUDIa)
        Me.GroupBox2.Controls.Add(Me.rbUDIs)
        Me.GroupBox2.Controls.Add(Me.chkbxImgAutomatic)
        Me.GroupBox2.Location = New System.Drawing.Point(291, 4)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(597, 45)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zone Images"
        '
        'rbCompliant
        '
        Me.rbCompliant.AutoSize = True
        Me.rbCompliant.Enabled = False
        Me.rbCompliant.Location = New System.Drawing.Point(469, 20)
        Me.rbCompliant.Margin = New System.Windows.Forms.Padding(4)
        Me.rbCompliant.Name = "rbCompliant"
        Me.rbCompliant.Size = New System.Drawing.Size(91, 21)
        Me.rbCompliant.TabIndex = 2
        Me.rbCompliant.TabStop = True
        Me.rbCompliant.Text = "Compliant"
        Me.rbCompliant.UseVisualStyleBackColor = True
        '
        'rbDFa
        '
        Me.rbDFa.AutoSize = True
        Me.rbDFa.Location = New System.Drawing.Point(400, 20)
        Me.rbDFa.Margin = New System.Windows.Forms.Padding(4)
        Me.rbDFa.Name = "rbDFa"
        Me.rbDFa.Size = New System.Drawing.Size(55, 21)
        Me.rbDFa.TabIndex = 1
        Me.rbDFa.TabStop = True
        Me.rbDFa.Text = "DFa"
        Me.rbDFa.UseVisualStyleBackColor = True
        '
        'rbUDIe
        '
        Me.rbUDIe.AutoSize = True
        Me.rbUDIe.Location = New System.Drawing.Point(326, 20)
        Me.rbUDIe.Margin = New System.Windows.Forms.Padding(4)
        Me.rbUDIe.Name = "rbUDIe"
        Me.rbUDIe.Size = New System.Drawing.Size(60, 21)
        Me.rbUDIe.TabIndex = 1
        Me.rbUDIe.TabStop = True
        Me.rbUDIe.Text = "UDIe"
        Me.rbUDIe.UseVisualStyleBackColor = True
        '
        'rbUDIt
        '
        Me.rbUDIt.AutoSize = True
        Me.rbUDIt.Checked = True
        Me.rbUDIt.Location = New System.Drawing.Point(256, 20)
        Me.rbUDIt.Margin = New System.Windows.Forms.Padding(4)
        Me.rbUDIt.Name = "rbUDIt"
        Me.rbUDIt.Size = New System.Drawing.Size(56, 21)
        Me.rbUDIt.TabIndex = 1
        Me.rbUDIt.TabStop = True
        Me.rbUDIt.Text = "UDIt"
        Me.rbUDIt.UseVisualStyleBackColor = True
        '
        'rbUDIa
        '
        Me.rbUDIa.AutoSize = True
        Me.rbUDIa.Location = New System.Drawing.Point(182, 20)
        Me.rbUDIa.Margin = New System.Windows.Forms.Padding(4)
        Me.rbUDIa.Name = "rbUDIa"
        Me.rbUDIa.Size = New System.Drawing.Size(60, 21)
        Me.rbUDIa.TabIndex = 1
        Me.rbUDIa.TabStop = True
        Me.rbUDIa.Text = "UDIa"
        Me.rbUDIa.UseVisualStyleBackColor = True
        '
        'rbUDIs
        '
        Me.rbUDIs.AutoSize = True
        Me.rbUDIs.Location = New System.Drawing.Point(109, 20)
        Me.rbUDIs.Margin = New System.Windows.Forms.Padding(4)
        Me.rbUDIs.Name = "rbUDIs"
        Me.rbUDIs.Size = New System.Drawing.Size(59, 21)
        Me.rbUDIs.TabIndex = 1
        Me.rbUDIs.TabStop = True
        Me.rbUDIs.Text = "UDIs"
        Me.rbUDIs.UseVisualStyleBackColor = True
        '
        'chkbxImgAutomatic
        '
        Me.chkbxImgAutomatic.AutoSize = True
        Me.chkbxImgAutomatic.Checked = True
        Me.chkbxImgAutomatic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkbxImgAutomatic.Location = New System.Drawing.Point(9, 22)
        Me.chkbxImgAutomatic.Margin = New System.Windows.Forms.Padding(4)
        Me.chkbxImgAutomatic.Name = "chkbxImgAutomatic"
        Me.chkbxImgAutomatic.Size = New System.Drawing.Size(92, 21)
        Me.chkbxImgAutomatic.TabIndex = 0
        Me.chkbxImgAutomatic.Text = "Automatic"
        Me.chkbxImgAutomatic.UseVisualStyleBackColor = True
        '
        'cmsRightClick
        '
        Me.cmsRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreviewImageToolStripMenuItem, Me.ToolStripSeparator2, Me.SetImageToolstrip, Me.SetImagesFromFolderToolStripMenuItem, Me.ToolStripSeparator1, Me.RemoveImagesToolStripMenuItem})
        Me.cmsRightClick.Name = "cmsRightClick"
        Me.cmsRightClick.Size = New System.Drawing.Size(250, 168)
        '
        'PreviewImageToolStripMenuItem
        '
        Me.PreviewImageToolStripMenuItem.Image = CType(resources.GetObject("PreviewImageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PreviewImageToolStripMenuItem.Name = "PreviewImageToolStripMenuItem"
        Me.PreviewImageToolStripMenuItem.Size = New System.Drawing.Size(249, 38)
        Me.PreviewImageToolStripMenuItem.Text = "Preview Image"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(246, 6)
        '
        'SetImageToolstrip
        '
        Me.SetImageToolstrip.Image = CType(resources.GetObject("SetImageToolstrip.Image"), System.Drawing.Image)
        Me.SetImageToolstrip.Name = "SetImageToolstrip"
        Me.SetImageToolstrip.Size = New System.Drawing.Size(249, 38)
        Me.SetImageToolstrip.Text = "Set Image"
        '
        'SetImagesFromFolderToolStripMenuItem
        '
        Me.SetImagesFromFolderToolStripMenuItem.Image = CType(resources.GetObject("SetImagesFromFolderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SetImagesFromFolderToolStripMenuItem.Name = "SetImagesFromFolderToolStripMenuItem"
        Me.SetImagesFromFolderToolStripMenuItem.Size = New System.Drawing.Size(249, 38)
        Me.SetImagesFromFolderToolStripMenuItem.Text = "Set Images from Folder"
        Me.SetImagesFromFolderToolStripMenuItem.ToolTipText = "Images in folder should have the same name as the zone."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(246, 6)
        '
        'RemoveImagesToolStripMenuItem
        '
        Me.RemoveImagesToolStripMenuItem.Image = My.Resources.Resources.delete
        Me.RemoveImagesToolStripMenuItem.Name = "RemoveImagesToolStripMenuItem"
        Me.RemoveImagesToolStripMenuItem.Size = New System.Drawing.Size(249, 38)
        Me.RemoveImagesToolStripMenuItem.Text = "Remove Image"
        '
        'ttTimeFraction
        '
        Me.ttTimeFraction.AutoPopDelay = 5000
        Me.ttTimeFraction.InitialDelay = 50
        Me.ttTimeFraction.ReshowDelay = 50
        '
        'pnlCBDM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpZones)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "pnlCBDM"
        Me.Size = New System.Drawing.Size(949, 639)
        Me.tlpZones.ResumeLayout(False)
        Me.grpZones.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpReportZones.ResumeLayout(False)
        Me.tlpReport.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.cmsRightClick.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tlpZones As TableLayoutPanel
    Friend WithEvents grpZones As GroupBox
    Friend WithEvents grpReportZones As GroupBox
    Friend WithEvents tlpReport As TableLayoutPanel
    Friend WithEvents tvwReportZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents cmsRightClick As ContextMenuStrip
    Friend WithEvents SetImageToolstrip As ToolStripMenuItem
    Friend WithEvents SetImagesFromFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents RemoveImagesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PreviewImageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tcName As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents ndName As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents ndIcon As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents tvwZones As CYDAFEN.Controls.Tree.TreeViewAdv
    Friend WithEvents CalcsList As ComboBox
    Friend WithEvents tcName2 As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents ico2 As CYDAFEN.Controls.Tree.NodeControls.NodeIcon
    Friend WithEvents ntName As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents tcImage As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents ntImage As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents ttTimeFraction As ToolTip
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents tbxTimeFraction As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbDFa As RadioButton
    Friend WithEvents rbUDIe As RadioButton
    Friend WithEvents rbUDIt As RadioButton
    Friend WithEvents rbUDIa As RadioButton
    Friend WithEvents rbUDIs As RadioButton
    Friend WithEvents chkbxImgAutomatic As CheckBox
    Friend WithEvents tcCalcType As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents ndType As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents rbCompliant As RadioButton
End Class
