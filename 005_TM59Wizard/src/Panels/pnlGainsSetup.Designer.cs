namespace TM59Wizard.Panels
{
    partial class pnlGainsSetup
    {
        private System.ComponentModel.IContainer components = null;

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(pnlGainsSetup));
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.reoGridControl1 = new unvell.ReoGrid.ReoGridControl();
            this.toolStrip1 = new System.Windows.Forms.ToolStrip();
            this.toolStripLabel1 = new System.Windows.Forms.ToolStripLabel();
            this.tsVentUnit = new System.Windows.Forms.ToolStripDropDownButton();
            this.aCHToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.lsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.toolStripLabel2 = new System.Windows.Forms.ToolStripLabel();
            this.tsVersion = new System.Windows.Forms.ToolStripComboBox();
            this.tableLayoutPanel1.SuspendLayout();
            this.toolStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 1;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.Controls.Add(this.reoGridControl1, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.toolStrip1, 0, 0);
            this.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tableLayoutPanel1.Location = new System.Drawing.Point(0, 0);
            this.tableLayoutPanel1.Margin = new System.Windows.Forms.Padding(6, 6, 6, 6);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 3.444676F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 96.55532F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(1305, 958);
            this.tableLayoutPanel1.TabIndex = 0;
            // 
            // reoGridControl1
            // 
            this.reoGridControl1.BackColor = System.Drawing.Color.White;
            this.reoGridControl1.ColumnHeaderContextMenuStrip = null;
            this.reoGridControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.reoGridControl1.LeadHeaderContextMenuStrip = null;
            this.reoGridControl1.Location = new System.Drawing.Point(4, 36);
            this.reoGridControl1.Margin = new System.Windows.Forms.Padding(4, 4, 4, 4);
            this.reoGridControl1.Name = "reoGridControl1";
            this.reoGridControl1.RowHeaderContextMenuStrip = null;
            this.reoGridControl1.Script = null;
            this.reoGridControl1.SheetTabContextMenuStrip = null;
            this.reoGridControl1.SheetTabNewButtonVisible = false;
            this.reoGridControl1.SheetTabVisible = true;
            this.reoGridControl1.SheetTabWidth = 917;
            this.reoGridControl1.ShowScrollEndSpacing = true;
            this.reoGridControl1.Size = new System.Drawing.Size(1297, 918);
            this.reoGridControl1.TabIndex = 0;
            this.reoGridControl1.Text = "reoGridControl1";
            // 
            // toolStrip1
            // 
            this.toolStrip1.ImageScalingSize = new System.Drawing.Size(28, 28);
            this.toolStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripLabel1,
            this.tsVentUnit,
            this.toolStripSeparator1,
            this.toolStripLabel2,
            this.tsVersion});
            this.toolStrip1.Location = new System.Drawing.Point(0, 0);
            this.toolStrip1.Name = "toolStrip1";
            this.toolStrip1.Padding = new System.Windows.Forms.Padding(0, 0, 4, 0);
            this.toolStrip1.Size = new System.Drawing.Size(1305, 32);
            this.toolStrip1.TabIndex = 2;
            this.toolStrip1.Text = "toolStrip1";
            // 
            // toolStripLabel1
            // 
            this.toolStripLabel1.Name = "toolStripLabel1";
            this.toolStripLabel1.Size = new System.Drawing.Size(170, 26);
            this.toolStripLabel1.Text = "Ventilation Units:";
            // 
            // tsVentUnit
            // 
            this.tsVentUnit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsVentUnit.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.aCHToolStripMenuItem,
            this.lsToolStripMenuItem});
            this.tsVentUnit.Image = ((System.Drawing.Image)(resources.GetObject("tsVentUnit.Image")));
            this.tsVentUnit.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.tsVentUnit.Name = "tsVentUnit";
            this.tsVentUnit.Size = new System.Drawing.Size(76, 26);
            this.tsVentUnit.Text = "ACH";
            // 
            // aCHToolStripMenuItem
            // 
            this.aCHToolStripMenuItem.Name = "aCHToolStripMenuItem";
            this.aCHToolStripMenuItem.Size = new System.Drawing.Size(173, 40);
            this.aCHToolStripMenuItem.Text = "ACH";
            this.aCHToolStripMenuItem.Click += new System.EventHandler(this.aCHToolStripMenuItem_Click);
            // 
            // lsToolStripMenuItem
            // 
            this.lsToolStripMenuItem.Name = "lsToolStripMenuItem";
            this.lsToolStripMenuItem.Size = new System.Drawing.Size(173, 40);
            this.lsToolStripMenuItem.Text = "l/s";
            this.lsToolStripMenuItem.Click += new System.EventHandler(this.lsToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 32);
            // 
            // toolStripLabel2
            // 
            this.toolStripLabel2.Name = "toolStripLabel2";
            this.toolStripLabel2.Size = new System.Drawing.Size(86, 26);
            this.toolStripLabel2.Text = "Version:";
            // 
            // tsVersion
            // 
            this.tsVersion.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.tsVersion.Items.AddRange(new object[] {
            "2017",
            "2026"});
            this.tsVersion.Name = "tsVersion";
            this.tsVersion.Size = new System.Drawing.Size(121, 32);
            // 
            // pnlGainsSetup
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(11F, 24F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tableLayoutPanel1);
            this.Margin = new System.Windows.Forms.Padding(20, 20, 20, 20);
            this.Name = "pnlGainsSetup";
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.toolStrip1.ResumeLayout(false);
            this.toolStrip1.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private unvell.ReoGrid.ReoGridControl reoGridControl1;
        private System.Windows.Forms.ToolStrip toolStrip1;
        private System.Windows.Forms.ToolStripLabel toolStripLabel1;
        private System.Windows.Forms.ToolStripDropDownButton tsVentUnit;
        private System.Windows.Forms.ToolStripMenuItem aCHToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem lsToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripLabel toolStripLabel2;
        private System.Windows.Forms.ToolStripComboBox tsVersion;
    }
}
