<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlEditSchedules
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
        Me.grpEdit = New System.Windows.Forms.GroupBox()
        Me.tlpEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpSchedDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbSelectedSched = New System.Windows.Forms.ComboBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lblSchName = New System.Windows.Forms.Label()
        Me.lblSchDesc = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.txtSchName = New System.Windows.Forms.TextBox()
        Me.txtSchDesc = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvwSched = New System.Windows.Forms.ListView()
        Me.colSchHour = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSchSet = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnChange = New System.Windows.Forms.Button()
        Me.grpEdit.SuspendLayout()
        Me.tlpEdit.SuspendLayout()
        Me.tlpSchedDetails.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpEdit
        '
        Me.grpEdit.Controls.Add(Me.tlpEdit)
        Me.grpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpEdit.Location = New System.Drawing.Point(0, 0)
        Me.grpEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.grpEdit.Name = "grpEdit"
        Me.grpEdit.Padding = New System.Windows.Forms.Padding(4)
        Me.grpEdit.Size = New System.Drawing.Size(862, 587)
        Me.grpEdit.TabIndex = 3
        Me.grpEdit.TabStop = False
        Me.grpEdit.Text = "Edit Schedules"
        '
        'tlpEdit
        '
        Me.tlpEdit.ColumnCount = 2
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.Controls.Add(Me.tlpSchedDetails, 0, 0)
        Me.tlpEdit.Controls.Add(Me.TableLayoutPanel1, 1, 0)
        Me.tlpEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpEdit.Location = New System.Drawing.Point(4, 19)
        Me.tlpEdit.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpEdit.Name = "tlpEdit"
        Me.tlpEdit.RowCount = 1
        Me.tlpEdit.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpEdit.Size = New System.Drawing.Size(854, 564)
        Me.tlpEdit.TabIndex = 0
        '
        'tlpSchedDetails
        '
        Me.tlpSchedDetails.ColumnCount = 2
        Me.tlpSchedDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchedDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpSchedDetails.Controls.Add(Me.cmbSelectedSched, 0, 1)
        Me.tlpSchedDetails.Controls.Add(Me.btnAdd, 0, 0)
        Me.tlpSchedDetails.Controls.Add(Me.btnRemove, 1, 0)
        Me.tlpSchedDetails.Controls.Add(Me.lblSchName, 0, 2)
        Me.tlpSchedDetails.Controls.Add(Me.lblSchDesc, 0, 4)
        Me.tlpSchedDetails.Controls.Add(Me.btnApply, 1, 6)
        Me.tlpSchedDetails.Controls.Add(Me.txtSchName, 0, 3)
        Me.tlpSchedDetails.Controls.Add(Me.txtSchDesc, 0, 5)
        Me.tlpSchedDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSchedDetails.Location = New System.Drawing.Point(4, 4)
        Me.tlpSchedDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.tlpSchedDetails.Name = "tlpSchedDetails"
        Me.tlpSchedDetails.RowCount = 7
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSchedDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.tlpSchedDetails.Size = New System.Drawing.Size(419, 556)
        Me.tlpSchedDetails.TabIndex = 1
        '
        'cmbSelectedSched
        '
        Me.cmbSelectedSched.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpSchedDetails.SetColumnSpan(Me.cmbSelectedSched, 2)
        Me.cmbSelectedSched.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelectedSched.FormattingEnabled = True
        Me.cmbSelectedSched.Location = New System.Drawing.Point(4, 43)
        Me.cmbSelectedSched.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbSelectedSched.Name = "cmbSelectedSched"
        Me.cmbSelectedSched.Size = New System.Drawing.Size(411, 24)
        Me.cmbSelectedSched.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAdd.Location = New System.Drawing.Point(54, 4)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 28)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "New"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(264, 4)
        Me.btnRemove.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(100, 28)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lblSchName
        '
        Me.lblSchName.AutoSize = True
        Me.lblSchName.Location = New System.Drawing.Point(4, 74)
        Me.lblSchName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSchName.Name = "lblSchName"
        Me.lblSchName.Size = New System.Drawing.Size(44, 16)
        Me.lblSchName.TabIndex = 4
        Me.lblSchName.Text = "Name"
        '
        'lblSchDesc
        '
        Me.lblSchDesc.AutoSize = True
        Me.lblSchDesc.Location = New System.Drawing.Point(4, 136)
        Me.lblSchDesc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSchDesc.Name = "lblSchDesc"
        Me.lblSchDesc.Size = New System.Drawing.Size(75, 16)
        Me.lblSchDesc.TabIndex = 5
        Me.lblSchDesc.Text = "Description"
        '
        'btnApply
        '
        Me.btnApply.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnApply.Location = New System.Drawing.Point(264, 523)
        Me.btnApply.Margin = New System.Windows.Forms.Padding(4)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(100, 28)
        Me.btnApply.TabIndex = 6
        Me.btnApply.Text = "Save"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'txtSchName
        '
        Me.tlpSchedDetails.SetColumnSpan(Me.txtSchName, 2)
        Me.txtSchName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSchName.Location = New System.Drawing.Point(4, 103)
        Me.txtSchName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSchName.Name = "txtSchName"
        Me.txtSchName.Size = New System.Drawing.Size(411, 22)
        Me.txtSchName.TabIndex = 7
        '
        'txtSchDesc
        '
        Me.tlpSchedDetails.SetColumnSpan(Me.txtSchDesc, 2)
        Me.txtSchDesc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSchDesc.Location = New System.Drawing.Point(4, 165)
        Me.txtSchDesc.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSchDesc.Multiline = True
        Me.txtSchDesc.Name = "txtSchDesc"
        Me.txtSchDesc.Size = New System.Drawing.Size(411, 350)
        Me.txtSchDesc.TabIndex = 8
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lvwSched, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnChange, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(431, 4)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(419, 556)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lvwSched
        '
        Me.lvwSched.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwSched.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSchHour, Me.colSchSet})
        Me.lvwSched.FullRowSelect = True
        Me.lvwSched.HideSelection = False
        Me.lvwSched.Location = New System.Drawing.Point(4, 4)
        Me.lvwSched.Margin = New System.Windows.Forms.Padding(4)
        Me.lvwSched.Name = "lvwSched"
        Me.lvwSched.Size = New System.Drawing.Size(411, 511)
        Me.lvwSched.TabIndex = 0
        Me.lvwSched.UseCompatibleStateImageBehavior = False
        Me.lvwSched.View = System.Windows.Forms.View.Details
        '
        'colSchHour
        '
        Me.colSchHour.Text = "Hour"
        '
        'colSchSet
        '
        Me.colSchSet.Text = "0/1"
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(4, 523)
        Me.btnChange.Margin = New System.Windows.Forms.Padding(4)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(100, 28)
        Me.btnChange.TabIndex = 1
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'ctrlEditSchedules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpEdit)
        Me.Name = "ctrlEditSchedules"
        Me.Size = New System.Drawing.Size(862, 587)
        Me.grpEdit.ResumeLayout(False)
        Me.tlpEdit.ResumeLayout(False)
        Me.tlpSchedDetails.ResumeLayout(False)
        Me.tlpSchedDetails.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpEdit As GroupBox
    Friend WithEvents tlpEdit As TableLayoutPanel
    Friend WithEvents tlpSchedDetails As TableLayoutPanel
    Friend WithEvents cmbSelectedSched As ComboBox
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnRemove As Button
    Friend WithEvents lblSchName As Label
    Friend WithEvents lblSchDesc As Label
    Friend WithEvents btnApply As Button
    Friend WithEvents txtSchName As TextBox
    Friend WithEvents txtSchDesc As TextBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lvwSched As ListView
    Friend WithEvents colSchHour As ColumnHeader
    Friend WithEvents colSchSet As ColumnHeader
    Friend WithEvents btnChange As Button
End Class
