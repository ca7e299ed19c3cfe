namespace TM59Wizard.Panels
{
    partial class pnlReports
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.tvwReports = new CYDAFEN.Controls.Tree.TreeViewAdv();
            this.tcFile = new CYDAFEN.Controls.Tree.TreeColumn();
            this.nodeTSDFileName = new CYDAFEN.Controls.Tree.NodeControls.NodeTextBox();
            this.pnlMain1 = new CYDAFEN.ReportGenerator.pnlMain();
            this.prbProgress = new System.Windows.Forms.ProgressBar();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.tvwReports, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.pnlMain1, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.prbProgress, 1, 1);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(712, 519);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // tvwReports
            // 
            this.tvwReports.BackColor = System.Drawing.SystemColors.Window;
            this.tvwReports.Columns.Add(this.tcFile);
            this.tvwReports.DefaultToolTipProvider = null;
            this.tvwReports.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tvwReports.DragDropMarkColor = System.Drawing.Color.Black;
            this.tvwReports.LineColor = System.Drawing.SystemColors.ControlDark;
            this.tvwReports.Location = new System.Drawing.Point(3, 3);
            this.tvwReports.Model = null;
            this.tvwReports.Name = "tvwReports";
            this.tvwReports.NodeControls.Add(this.nodeTSDFileName);
            this.tableLayoutPanel1.SetRowSpan(this.tvwReports, 2);
            this.tvwReports.SelectedNode = null;
            this.tvwReports.Size = new System.Drawing.Size(294, 513);
            this.tvwReports.TabIndex = 0;
            this.tvwReports.Text = "treeViewAdv1";
            this.tvwReports.UseColumns = true;
            this.tvwReports.NodeMouseDoubleClick += new System.EventHandler<CYDAFEN.Controls.Tree.TreeNodeAdvMouseEventArgs>(this.tvwReports_NodeMouseDoubleClick);
            this.tvwReports.MouseMove += new System.Windows.Forms.MouseEventHandler(this.tvwReports_MouseMove);
            // 
            // tcFile
            // 
            this.tcFile.Header = "File";
            this.tcFile.MaxColumnWidth = 285;
            this.tcFile.MinColumnWidth = 285;
            this.tcFile.SortOrder = System.Windows.Forms.SortOrder.None;
            this.tcFile.TooltipText = "";
            this.tcFile.Width = 285;
            // 
            // nodeTSDFileName
            // 
            this.nodeTSDFileName.DataPropertyName = "TSDFileName";
            this.nodeTSDFileName.EditEnabled = false;
            this.nodeTSDFileName.IncrementalSearchEnabled = true;
            this.nodeTSDFileName.LeftMargin = 3;
            this.nodeTSDFileName.ParentColumn = this.tcFile;
            this.nodeTSDFileName.Trimming = System.Drawing.StringTrimming.EllipsisCharacter;
            // 
            // pnlMain1
            // 
            this.pnlMain1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain1.Location = new System.Drawing.Point(303, 3);
            this.pnlMain1.Name = "pnlMain1";
            this.pnlMain1.Size = new System.Drawing.Size(406, 463);
            this.pnlMain1.TabIndex = 1;
            // 
            // prbProgress
            // 
            this.prbProgress.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.prbProgress.Location = new System.Drawing.Point(303, 472);
            this.prbProgress.Name = "prbProgress";
            this.prbProgress.Size = new System.Drawing.Size(406, 44);
            this.prbProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous;
            this.prbProgress.TabIndex = 2;
            // 
            // toolTip1
            // 
            this.toolTip1.AutoPopDelay = 5000;
            this.toolTip1.InitialDelay = 1;
            this.toolTip1.ReshowDelay = 100;
            // 
            // pnlReports
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Name = "pnlReports";
            this.tableLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private CYDAFEN.Controls.Tree.TreeViewAdv tvwReports;
        private CYDAFEN.ReportGenerator.pnlMain pnlMain1;
        private CYDAFEN.Controls.Tree.TreeColumn tcFile;
        private CYDAFEN.Controls.Tree.NodeControls.NodeTextBox nodeTSDFileName;
        private System.Windows.Forms.ToolTip toolTip1;
        private System.Windows.Forms.ProgressBar prbProgress;
    }
}
