<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHost
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHost))
        Me.wzdReport = New CYDAFEN.Controls.Wizard.WizardForm()
        Me.pgWelcome = New CYDAFEN.Controls.Wizard.WizardWelcomePage()
        Me.pgReport = New CYDAFEN.Controls.Wizard.WizardPageBase()
        Me.tlpRpts = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwReports = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imgRpt = New System.Windows.Forms.PictureBox()
        Me.lblRptDesc = New System.Windows.Forms.Label()
        Me.lblRpts = New System.Windows.Forms.Label()
        Me.pgFiles = New CYDAFEN.Controls.Wizard.WizardPageBase()
        Me.tlpFiles = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwFiles = New System.Windows.Forms.ListView()
        Me.colFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnRecent = New System.Windows.Forms.Button()
        Me.pgOptions = New CYDAFEN.Controls.Wizard.WizardPageBase()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlParams = New System.Windows.Forms.Panel()
        Me.lblReport = New System.Windows.Forms.Label()
        Me.pgOutput = New CYDAFEN.Controls.Wizard.WizardPageBase()
        Me.tlpOptions = New System.Windows.Forms.TableLayoutPanel()
        Me.radPDF = New System.Windows.Forms.RadioButton()
        Me.radXLS = New System.Windows.Forms.RadioButton()
        Me.radDisplay = New System.Windows.Forms.RadioButton()
        Me.txtPDF = New System.Windows.Forms.TextBox()
        Me.txtXLS = New System.Windows.Forms.TextBox()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.btnXLS = New System.Windows.Forms.Button()
        Me.pgGenerate = New CYDAFEN.Controls.Wizard.WizardPageBase()
        Me.tlpGen = New System.Windows.Forms.TableLayoutPanel()
        Me.progBar = New System.Windows.Forms.ProgressBar()
        Me.lblProg = New System.Windows.Forms.Label()
        Me.tcReports = New CYDAFEN.Controls.Tree.TreeColumn()
        Me.nodReport = New CYDAFEN.Controls.Tree.NodeControls.NodeTextBox()
        Me.imgs = New System.Windows.Forms.ImageList(Me.components)
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog()
        Me.mnuRecent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRemoveFile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pgReport.SuspendLayout()
        Me.tlpRpts.SuspendLayout()
        CType(Me.imgRpt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgFiles.SuspendLayout()
        Me.tlpFiles.SuspendLayout()
        Me.pgOptions.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pgOutput.SuspendLayout()
        Me.tlpOptions.SuspendLayout()
        Me.pgGenerate.SuspendLayout()
        Me.tlpGen.SuspendLayout()
        Me.mnuRemoveFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'wzdReport
        '
        Me.wzdReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wzdReport.Location = New System.Drawing.Point(0, 0)
        Me.wzdReport.Name = "wzdReport"
        Me.wzdReport.PageIndex = 1
        Me.wzdReport.Pages.AddRange(New CYDAFEN.Controls.Wizard.WizardPageBase() {Me.pgWelcome, Me.pgReport, Me.pgFiles, Me.pgOptions, Me.pgOutput, Me.pgGenerate})
        Me.wzdReport.Size = New System.Drawing.Size(992, 723)
        Me.wzdReport.TabIndex = 0
        '
        'pgWelcome
        '
        Me.pgWelcome.BackColor = System.Drawing.Color.White
        Me.pgWelcome.Description = ""
        Me.pgWelcome.Description2 = "This wizard will guide you through the process of producing a report."
        Me.pgWelcome.Index = 0
        Me.pgWelcome.Name = "pgWelcome"
        Me.pgWelcome.Size = New System.Drawing.Size(992, 676)
        Me.pgWelcome.TabIndex = 0
        Me.pgWelcome.Title = "Welcome to the Report Generator Wizard"
        Me.pgWelcome.WizardPageParent = Me.wzdReport
        '
        'pgReport
        '
        Me.pgReport.Controls.Add(Me.tlpRpts)
        Me.pgReport.Description = "Select which report you would like to produce from the list.  This list is speci" & _
            "fic to the application from which the report generator was launched."
        Me.pgReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgReport.Index = 1
        Me.pgReport.Location = New System.Drawing.Point(0, 0)
        Me.pgReport.Name = "pgReport"
        Me.pgReport.Size = New System.Drawing.Size(976, 612)
        Me.pgReport.TabIndex = 0
        Me.pgReport.Title = "Select Report Type"
        Me.pgReport.WizardPageParent = Me.wzdReport
        '
        'tlpRpts
        '
        Me.tlpRpts.ColumnCount = 4
        Me.tlpRpts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRpts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.tlpRpts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 275.0!))
        Me.tlpRpts.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpRpts.Controls.Add(Me.lvwReports, 1, 2)
        Me.tlpRpts.Controls.Add(Me.imgRpt, 2, 2)
        Me.tlpRpts.Controls.Add(Me.lblRptDesc, 2, 3)
        Me.tlpRpts.Controls.Add(Me.lblRpts, 1, 1)
        Me.tlpRpts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRpts.Location = New System.Drawing.Point(0, 0)
        Me.tlpRpts.Name = "tlpRpts"
        Me.tlpRpts.RowCount = 5
        Me.tlpRpts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpRpts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpRpts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tlpRpts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 430.0!))
        Me.tlpRpts.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRpts.Size = New System.Drawing.Size(976, 820)
        Me.tlpRpts.TabIndex = 0
        '
        'lvwReports
        '
        Me.lvwReports.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvwReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwReports.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwReports.Location = New System.Drawing.Point(216, 83)
        Me.lvwReports.MultiSelect = False
        Me.lvwReports.Name = "lvwReports"
        Me.tlpRpts.SetRowSpan(Me.lvwReports, 2)
        Me.lvwReports.Size = New System.Drawing.Size(269, 344)
        Me.lvwReports.TabIndex = 3
        Me.lvwReports.UseCompatibleStateImageBehavior = False
        Me.lvwReports.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 263
        '
        'imgRpt
        '
        Me.imgRpt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.imgRpt.Location = New System.Drawing.Point(575, 90)
        Me.imgRpt.Name = "imgRpt"
        Me.imgRpt.Size = New System.Drawing.Size(100, 100)
        Me.imgRpt.TabIndex = 4
        Me.imgRpt.TabStop = False
        '
        'lblRptDesc
        '
        Me.lblRptDesc.AutoSize = True
        Me.lblRptDesc.Location = New System.Drawing.Point(491, 200)
        Me.lblRptDesc.Name = "lblRptDesc"
        Me.lblRptDesc.Padding = New System.Windows.Forms.Padding(10)
        Me.lblRptDesc.Size = New System.Drawing.Size(164, 33)
        Me.lblRptDesc.TabIndex = 2
        Me.lblRptDesc.Text = "[report description goes here]"
        Me.lblRptDesc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRpts
        '
        Me.lblRpts.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRpts.AutoSize = True
        Me.lblRpts.Location = New System.Drawing.Point(232, 58)
        Me.lblRpts.Name = "lblRpts"
        Me.lblRpts.Size = New System.Drawing.Size(237, 13)
        Me.lblRpts.TabIndex = 0
        Me.lblRpts.Text = "The following reports are available to be created:"
        Me.lblRpts.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'pgFiles
        '
        Me.pgFiles.Controls.Add(Me.tlpFiles)
        Me.pgFiles.Description = "Certain files are needed in order to generate the report you have selected."
        Me.pgFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgFiles.Index = 2
        Me.pgFiles.Location = New System.Drawing.Point(0, 0)
        Me.pgFiles.Name = "pgFiles"
        Me.pgFiles.Size = New System.Drawing.Size(976, 612)
        Me.pgFiles.TabIndex = 0
        Me.pgFiles.Title = "Select Required Files"
        Me.pgFiles.WizardPageParent = Me.wzdReport
        '
        'tlpFiles
        '
        Me.tlpFiles.ColumnCount = 3
        Me.tlpFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpFiles.Controls.Add(Me.lvwFiles, 1, 1)
        Me.tlpFiles.Controls.Add(Me.btnRecent, 1, 2)
        Me.tlpFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpFiles.Location = New System.Drawing.Point(0, 0)
        Me.tlpFiles.Name = "tlpFiles"
        Me.tlpFiles.RowCount = 3
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFiles.Size = New System.Drawing.Size(976, 612)
        Me.tlpFiles.TabIndex = 0
        '
        'lvwFiles
        '
        Me.lvwFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFile, Me.colPath})
        Me.lvwFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwFiles.FullRowSelect = True
        Me.lvwFiles.Location = New System.Drawing.Point(153, 83)
        Me.lvwFiles.Name = "lvwFiles"
        Me.lvwFiles.Size = New System.Drawing.Size(670, 194)
        Me.lvwFiles.TabIndex = 0
        Me.lvwFiles.UseCompatibleStateImageBehavior = False
        Me.lvwFiles.View = System.Windows.Forms.View.Details
        '
        'colFile
        '
        Me.colFile.Text = "Required File"
        Me.colFile.Width = 170
        '
        'colPath
        '
        Me.colPath.Text = "Selected File Path"
        Me.colPath.Width = 300
        '
        'btnRecent
        '
        Me.btnRecent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRecent.Location = New System.Drawing.Point(697, 283)
        Me.btnRecent.Name = "btnRecent"
        Me.btnRecent.Size = New System.Drawing.Size(126, 23)
        Me.btnRecent.TabIndex = 1
        Me.btnRecent.Text = "Add Recent..."
        Me.btnRecent.UseVisualStyleBackColor = True
        '
        'pgOptions
        '
        Me.pgOptions.Controls.Add(Me.TableLayoutPanel1)
        Me.pgOptions.Description = "Change options here to define properties of your selected report."
        Me.pgOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgOptions.Index = 3
        Me.pgOptions.Location = New System.Drawing.Point(0, 0)
        Me.pgOptions.Name = "pgOptions"
        Me.pgOptions.Size = New System.Drawing.Size(976, 612)
        Me.pgOptions.TabIndex = 0
        Me.pgOptions.Title = "Specify Parameters"
        Me.pgOptions.WizardPageParent = Me.wzdReport
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlParams, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblReport, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(976, 612)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'pnlParams
        '
        Me.pnlParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlParams.Location = New System.Drawing.Point(3, 53)
        Me.pnlParams.Name = "pnlParams"
        Me.pnlParams.Size = New System.Drawing.Size(970, 556)
        Me.pnlParams.TabIndex = 0
        '
        'lblReport
        '
        Me.lblReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReport.AutoSize = True
        Me.lblReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReport.Location = New System.Drawing.Point(3, 13)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(178, 24)
        Me.lblReport.TabIndex = 1
        Me.lblReport.Text = "<report name here>"
        '
        'pgOutput
        '
        Me.pgOutput.Controls.Add(Me.tlpOptions)
        Me.pgOutput.Description = "Define how the report will be generated."
        Me.pgOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgOutput.Index = 4
        Me.pgOutput.Location = New System.Drawing.Point(0, 0)
        Me.pgOutput.Name = "pgOutput"
        Me.pgOutput.Size = New System.Drawing.Size(976, 612)
        Me.pgOutput.TabIndex = 0
        Me.pgOutput.Title = "Output Options"
        Me.pgOutput.WizardPageParent = Me.wzdReport
        '
        'tlpOptions
        '
        Me.tlpOptions.ColumnCount = 4
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpOptions.Controls.Add(Me.radPDF, 1, 1)
        Me.tlpOptions.Controls.Add(Me.radXLS, 1, 3)
        Me.tlpOptions.Controls.Add(Me.radDisplay, 1, 5)
        Me.tlpOptions.Controls.Add(Me.txtPDF, 1, 2)
        Me.tlpOptions.Controls.Add(Me.txtXLS, 1, 4)
        Me.tlpOptions.Controls.Add(Me.btnPDF, 2, 2)
        Me.tlpOptions.Controls.Add(Me.btnXLS, 2, 4)
        Me.tlpOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOptions.Location = New System.Drawing.Point(0, 0)
        Me.tlpOptions.Name = "tlpOptions"
        Me.tlpOptions.RowCount = 7
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpOptions.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpOptions.Size = New System.Drawing.Size(976, 612)
        Me.tlpOptions.TabIndex = 0
        '
        'radPDF
        '
        Me.radPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radPDF.AutoSize = True
        Me.radPDF.Location = New System.Drawing.Point(103, 85)
        Me.radPDF.Name = "radPDF"
        Me.radPDF.Size = New System.Drawing.Size(178, 17)
        Me.radPDF.TabIndex = 0
        Me.radPDF.TabStop = True
        Me.radPDF.Text = "Portable Document Format (.pdf)"
        Me.radPDF.UseVisualStyleBackColor = True
        '
        'radXLS
        '
        Me.radXLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radXLS.AutoSize = True
        Me.radXLS.Location = New System.Drawing.Point(103, 155)
        Me.radXLS.Name = "radXLS"
        Me.radXLS.Size = New System.Drawing.Size(138, 17)
        Me.radXLS.TabIndex = 1
        Me.radXLS.TabStop = True
        Me.radXLS.Text = "Excel Spreadsheet (.xls)"
        Me.radXLS.UseVisualStyleBackColor = True
        '
        'radDisplay
        '
        Me.radDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radDisplay.AutoSize = True
        Me.radDisplay.Location = New System.Drawing.Point(103, 225)
        Me.radDisplay.Name = "radDisplay"
        Me.radDisplay.Size = New System.Drawing.Size(83, 17)
        Me.radDisplay.TabIndex = 2
        Me.radDisplay.TabStop = True
        Me.radDisplay.Text = "Display Only"
        Me.radDisplay.UseVisualStyleBackColor = True
        '
        'txtPDF
        '
        Me.txtPDF.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPDF.Location = New System.Drawing.Point(103, 112)
        Me.txtPDF.Name = "txtPDF"
        Me.txtPDF.ReadOnly = True
        Me.txtPDF.Size = New System.Drawing.Size(670, 20)
        Me.txtPDF.TabIndex = 3
        '
        'txtXLS
        '
        Me.txtXLS.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtXLS.Location = New System.Drawing.Point(103, 182)
        Me.txtXLS.Name = "txtXLS"
        Me.txtXLS.ReadOnly = True
        Me.txtXLS.Size = New System.Drawing.Size(670, 20)
        Me.txtXLS.TabIndex = 4
        '
        'btnPDF
        '
        Me.btnPDF.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPDF.Location = New System.Drawing.Point(779, 110)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Size = New System.Drawing.Size(24, 24)
        Me.btnPDF.TabIndex = 5
        Me.btnPDF.Text = "..."
        Me.btnPDF.UseVisualStyleBackColor = True
        '
        'btnXLS
        '
        Me.btnXLS.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnXLS.Location = New System.Drawing.Point(779, 180)
        Me.btnXLS.Name = "btnXLS"
        Me.btnXLS.Size = New System.Drawing.Size(24, 24)
        Me.btnXLS.TabIndex = 6
        Me.btnXLS.Text = "..."
        Me.btnXLS.UseVisualStyleBackColor = True
        '
        'pgGenerate
        '
        Me.pgGenerate.Controls.Add(Me.tlpGen)
        Me.pgGenerate.Description = "Your report is now being prepared."
        Me.pgGenerate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgGenerate.Index = 5
        Me.pgGenerate.Location = New System.Drawing.Point(0, 0)
        Me.pgGenerate.Name = "pgGenerate"
        Me.pgGenerate.Size = New System.Drawing.Size(976, 612)
        Me.pgGenerate.TabIndex = 0
        Me.pgGenerate.Title = "Generating..."
        Me.pgGenerate.WizardPageParent = Me.wzdReport
        '
        'tlpGen
        '
        Me.tlpGen.ColumnCount = 3
        Me.tlpGen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 500.0!))
        Me.tlpGen.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpGen.Controls.Add(Me.progBar, 1, 2)
        Me.tlpGen.Controls.Add(Me.lblProg, 1, 1)
        Me.tlpGen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpGen.Location = New System.Drawing.Point(0, 0)
        Me.tlpGen.Name = "tlpGen"
        Me.tlpGen.RowCount = 4
        Me.tlpGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.tlpGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpGen.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpGen.Size = New System.Drawing.Size(976, 612)
        Me.tlpGen.TabIndex = 0
        '
        'progBar
        '
        Me.progBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progBar.Location = New System.Drawing.Point(241, 118)
        Me.progBar.Name = "progBar"
        Me.progBar.Size = New System.Drawing.Size(494, 23)
        Me.progBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.progBar.TabIndex = 0
        '
        'lblProg
        '
        Me.lblProg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProg.AutoSize = True
        Me.lblProg.Location = New System.Drawing.Point(241, 102)
        Me.lblProg.Name = "lblProg"
        Me.lblProg.Size = New System.Drawing.Size(494, 13)
        Me.lblProg.TabIndex = 1
        Me.lblProg.Text = "[progress details]"
        '
        'tcReports
        '
        Me.tcReports.Header = My.Resources.Resources.pnlWindowGroupReport_grpReportWindows
        Me.tcReports.SortOrder = System.Windows.Forms.SortOrder.None
        Me.tcReports.TooltipText = Nothing
        '
        'nodReport
        '
        Me.nodReport.DataPropertyName = "Text"
        Me.nodReport.EditEnabled = False
        Me.nodReport.IncrementalSearchEnabled = True
        Me.nodReport.LeftMargin = 3
        Me.nodReport.ParentColumn = Me.tcReports
        Me.nodReport.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        '
        'imgs
        '
        Me.imgs.ImageStream = CType(resources.GetObject("imgs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgs.TransparentColor = System.Drawing.Color.Transparent
        Me.imgs.Images.SetKeyName(0, "tpdresults")
        Me.imgs.Images.SetKeyName(1, "tpdsystems")
        Me.imgs.Images.SetKeyName(2, "tpdplantroom")
        Me.imgs.Images.SetKeyName(3, "tpdcompare")
        Me.imgs.Images.SetKeyName(4, "peakload")
        Me.imgs.Images.SetKeyName(5, "frequency")
        Me.imgs.Images.SetKeyName(6, "solar")
        Me.imgs.Images.SetKeyName(7, "annual")
        '
        'mnuRecent
        '
        Me.mnuRecent.Name = "mnuRecent"
        Me.mnuRecent.Size = New System.Drawing.Size(61, 4)
        '
        'mnuRemoveFile
        '
        Me.mnuRemoveFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveToolStripMenuItem})
        Me.mnuRemoveFile.Name = "mnuRemoveFile"
        Me.mnuRemoveFile.Size = New System.Drawing.Size(118, 26)
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Image = My.Resources.Resources.delete
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'frmHost
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 723)
        Me.Controls.Add(Me.wzdReport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 750)
        Me.Name = "frmHost"
        Me.Text = "Tas Report Generator"
        Me.pgReport.ResumeLayout(False)
        Me.tlpRpts.ResumeLayout(False)
        Me.tlpRpts.PerformLayout()
        CType(Me.imgRpt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgFiles.ResumeLayout(False)
        Me.tlpFiles.ResumeLayout(False)
        Me.pgOptions.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.pgOutput.ResumeLayout(False)
        Me.tlpOptions.ResumeLayout(False)
        Me.tlpOptions.PerformLayout()
        Me.pgGenerate.ResumeLayout(False)
        Me.tlpGen.ResumeLayout(False)
        Me.tlpGen.PerformLayout()
        Me.mnuRemoveFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents wzdReport As CYDAFEN.Controls.Wizard.WizardForm
    Friend WithEvents pgWelcome As CYDAFEN.Controls.Wizard.WizardWelcomePage
    Friend WithEvents pgReport As CYDAFEN.Controls.Wizard.WizardPageBase
    Friend WithEvents pgOptions As CYDAFEN.Controls.Wizard.WizardPageBase
    Friend WithEvents pgOutput As CYDAFEN.Controls.Wizard.WizardPageBase
    Friend WithEvents pgGenerate As CYDAFEN.Controls.Wizard.WizardPageBase
    Friend WithEvents tlpRpts As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblRpts As System.Windows.Forms.Label
    Friend WithEvents lblRptDesc As System.Windows.Forms.Label
    Friend WithEvents tcReports As CYDAFEN.Controls.Tree.TreeColumn
    Friend WithEvents nodReport As CYDAFEN.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents lvwReports As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tlpOptions As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpGen As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents radPDF As System.Windows.Forms.RadioButton
    Friend WithEvents radXLS As System.Windows.Forms.RadioButton
    Friend WithEvents radDisplay As System.Windows.Forms.RadioButton
    Friend WithEvents txtPDF As System.Windows.Forms.TextBox
    Friend WithEvents txtXLS As System.Windows.Forms.TextBox
    Friend WithEvents btnPDF As System.Windows.Forms.Button
    Friend WithEvents btnXLS As System.Windows.Forms.Button
    Friend WithEvents progBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProg As System.Windows.Forms.Label
    Friend WithEvents pnlParams As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents imgRpt As System.Windows.Forms.PictureBox
    Friend WithEvents imgs As System.Windows.Forms.ImageList
    Friend WithEvents pgFiles As CYDAFEN.Controls.Wizard.WizardPageBase
    Friend WithEvents tlpFiles As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lvwFiles As System.Windows.Forms.ListView
    Friend WithEvents colFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnRecent As System.Windows.Forms.Button
    Friend WithEvents mnuRecent As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRemoveFile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
