/*
 * Wizard panel that collects run options and stores them for later steps. The constructor
 * localises the text, sets defaults and puts a weather database path read from the current user's
 * registry into the read-only path box. Every change to that box runs
 * txtWeatherFilepath_TextChanged, which loads the database into DataStorage.twdData and lists its
 * weather file names. The browse button is the user's only way to change the path. Validate needs
 * a path and at least one selected file, then copies every choice into a new pnlOptionsArgs on
 * DataStorage.optionsArgs.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.Win32;

using TM59Wizard.Data;
using TM59Wizard.Other;

namespace TM59Wizard.Panels {
   public class pnlOptions: pnlBase {
      /// <summary>
      /// Set only at the end of the constructor, so a stored path that fails to load during
      /// construction clears quietly instead of showing a message box.
      /// </summary>
      private bool finishedInit;
      private System.ComponentModel.IContainer components;
      private TableLayoutPanel tableLayoutPanel1;
      private GroupBox grpFileCreate;
      private GroupBox grpReportOps;
      private TableLayoutPanel tableLayoutPanel2;
      private CheckBox chkBlinds;
      private Label lblWeatherDatabase;
      private TextBox txtWeatherFilepath;
      private Button btnOpen;
      private OpenFileDialog FileOpenDialogTWD;
      private ListBox lstWeatherFiles;
      private TableLayoutPanel tableLayoutPanel3;
      private Label lblBuildingCat;
      private CheckBox chkProduceReports;
      private ComboBox cmbBuildingCat;
      private CheckBox chkWeatherData;

      public pnlOptions() {

         InitializeComponent();
         grpFileCreate.Text = RM.GetString("pnlOptions_grpFileCreate");
         grpReportOps.Text = RM.GetString("pnlOptions_grpReportOps");
         lblWeatherDatabase.Text = RM.GetString("pnlOptions_lblWeatherDatabase");
         chkBlinds.Text = RM.GetString("pnlOptions_chkBlinds");
         lblBuildingCat.Text = RM.GetString("pnlOptions_lblBuildingCat");
         cmbBuildingCat.Items.Add(RM.GetString("pnlOptions_cmbBuildingCat_CatI"));
         cmbBuildingCat.Items.Add(RM.GetString("pnlOptions_cmbBuildingCat_CatII"));
         // Index 1 is the second item added, the CatII string.
         cmbBuildingCat.SelectedIndex = 1;
         chkProduceReports.Text = RM.GetString("pnlOptions_chkProduceReports");
         chkProduceReports.Checked = true;
         chkWeatherData.Checked = false;
         chkWeatherData.Text = RM.GetString("pnlOptions_chkWeatherData");

         try {
            // CreateSubKey opens the key, or creates it if it is missing, and GetValue returns ""
            // when the value is absent. Setting the text runs the TextChanged handler, so the list
            // fills before the panel is shown.
            RegistryKey parent = Registry.CurrentUser.CreateSubKey("Software\\CYDAFEN\\TBD\\Paths");
            string twdPath = (string)parent.GetValue("WeatherFile", "");
            if (twdPath != null) {
               this.txtWeatherFilepath.Text = twdPath;
            }
         }
         catch {
            this.txtWeatherFilepath.Text = "";
         }
         finishedInit = true;
      }
      /// <summary>
      /// Checks run in order, and the first failure shows its message and returns false without
      /// touching DataStorage. On success a new args object replaces the old one, so files from an
      /// earlier call are not appended to again.
      /// </summary>
      public override bool Validate() {

         if( this.txtWeatherFilepath.Text == "") {
            MessageBox.Show(RM.GetString("pnlOptions_SelectAValidTWDFile"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
            return false;
         }
         if( this.lstWeatherFiles.SelectedItems.Count == 0) {
            MessageBox.Show(RM.GetString("pnlOptions_SelectAWeatherFile"), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
            return false;
         }
  
         DataStorage.optionsArgs = new pnlOptionsArgs();
         DataStorage.optionsArgs.removeBlinds = this.chkBlinds.Checked;
         DataStorage.optionsArgs.produceReports = this.chkProduceReports.Checked;
         DataStorage.optionsArgs.buildingCatIndex = this.cmbBuildingCat.SelectedIndex;
         // SelectedItem is set because the constructor selects index 1, and the DropDownList style
         // blocks free text.
         DataStorage.optionsArgs.buildingCat = this.cmbBuildingCat.SelectedItem.ToString();
         DataStorage.optionsArgs.reportWeatherData = this.chkWeatherData.Checked;
         foreach (var weatherFile in this.lstWeatherFiles.SelectedItems) {
            DataStorage.optionsArgs.selectedWeatherfiles.Add((string)weatherFile);
         }
         return true;
      }

      private void btnOpen_Click(object sender, EventArgs e) {
         string filepathZWD;
         try {
            RegistryKey zwmDirs = Registry.CurrentUser.CreateSubKey("Software\\CYDAFEN\\TASManager\\Directories");
            // An empty directory from a missing value or a registry error leaves the dialog at its
            // default start folder.
            filepathZWD = (string)zwmDirs.GetValue("Databases", "");
         }
         catch (Exception) {
            filepathZWD = "";
         }

         // Clears the designer's placeholder file name so it does not appear in the dialog.
         this.FileOpenDialogTWD.FileName = null;
         this.FileOpenDialogTWD.InitialDirectory = filepathZWD;
         this.FileOpenDialogTWD.Filter = "TWD files (*.TWD)|*.twd";
         this.FileOpenDialogTWD.Multiselect = false;
         this.FileOpenDialogTWD.Title = RM.GetString("pnlOptions_OpenFileDialogTWD_Title");
         if (this.FileOpenDialogTWD.ShowDialog() == DialogResult.OK) {
            this.txtWeatherFilepath.Text = FileOpenDialogTWD.FileName;
         }
      }

      /// <summary>
      /// The list is cleared first so it never mixes names from two databases.
      /// </summary>
      private void txtWeatherFilepath_TextChanged(object sender, EventArgs e) {
         this.lstWeatherFiles.Items.Clear();
         if( this.txtWeatherFilepath.Text == "") {
            return;
         }
         try {
            DataStorage.twdData = new HelperTWD(this.txtWeatherFilepath.Text);
            foreach (var file in DataStorage.twdData.WeatherFileNames) {
               this.lstWeatherFiles.Items.Add(file);
            }
         }
         catch( Exception ex) {
            if( finishedInit == true) {
               MessageBox.Show(ex.Message.ToString(), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            // Resetting to "" runs this handler again, which clears the list and returns early, so
            // a failed load leaves no path behind.
            this.txtWeatherFilepath.Text = "";
         }
      }

      /// <summary>
      /// Only enables or disables the report controls; their values are kept and Validate still
      /// copies them.
      /// </summary>
      private void chkProduceReports_CheckedChanged(object sender, EventArgs e) {
         if( chkProduceReports.Checked == false) {
            this.cmbBuildingCat.Enabled = false;
            this.chkWeatherData.Enabled = false;
         }
         else {
            this.cmbBuildingCat.Enabled = true;
            this.chkWeatherData.Enabled = true;
         }  
      }

      protected override void Dispose(bool disposing) {
         if (disposing && (components != null)) {
            components.Dispose();
         }
         base.Dispose(disposing);
      }

      private void InitializeComponent() {
         this.tableLayoutPanel1 = new TableLayoutPanel();
         this.grpFileCreate = new GroupBox();
         this.tableLayoutPanel2 = new TableLayoutPanel();
         this.chkBlinds = new CheckBox();
         this.lblWeatherDatabase = new Label();
         this.txtWeatherFilepath = new TextBox();
         this.btnOpen = new Button();
         this.lstWeatherFiles = new ListBox();
         this.grpReportOps = new GroupBox();
         this.tableLayoutPanel3 = new TableLayoutPanel();
         this.lblBuildingCat = new Label();
         this.cmbBuildingCat = new ComboBox();
         this.chkProduceReports = new CheckBox();
         this.chkWeatherData = new CheckBox();
         this.FileOpenDialogTWD = new OpenFileDialog();
         this.tableLayoutPanel1.SuspendLayout();
         this.grpFileCreate.SuspendLayout();
         this.tableLayoutPanel2.SuspendLayout();
         this.grpReportOps.SuspendLayout();
         this.tableLayoutPanel3.SuspendLayout();
         this.SuspendLayout();
         // 
         // tableLayoutPanel1
         // 
         this.tableLayoutPanel1.ColumnCount = 3;
         this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
         this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 1283F));
         this.tableLayoutPanel1.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
         this.tableLayoutPanel1.Controls.Add(this.grpFileCreate, 1, 0);
         this.tableLayoutPanel1.Controls.Add(this.grpReportOps, 1, 1);
         this.tableLayoutPanel1.Dock = DockStyle.Fill;
         this.tableLayoutPanel1.Location = new Point(0, 0);
         this.tableLayoutPanel1.Margin = new Padding(6);
         this.tableLayoutPanel1.Name = "tableLayoutPanel1";
         this.tableLayoutPanel1.RowCount = 2;
         this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
         this.tableLayoutPanel1.RowStyles.Add(new RowStyle(SizeType.Percent, 50F));
         this.tableLayoutPanel1.Size = new Size(1305, 958);
         this.tableLayoutPanel1.TabIndex = 0;
         // 
         // grpFileCreate
         // 
         this.grpFileCreate.Controls.Add(this.tableLayoutPanel2);
         this.grpFileCreate.Dock = DockStyle.Fill;
         this.grpFileCreate.Location = new Point(17, 6);
         this.grpFileCreate.Margin = new Padding(6);
         this.grpFileCreate.Name = "grpFileCreate";
         this.grpFileCreate.Padding = new Padding(6);
         this.grpFileCreate.Size = new Size(1271, 467);
         this.grpFileCreate.TabIndex = 0;
         this.grpFileCreate.TabStop = false;
         this.grpFileCreate.Text = "File Creation";
         // 
         // tableLayoutPanel2
         // 
         this.tableLayoutPanel2.ColumnCount = 3;
         this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 202F));
         this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
         this.tableLayoutPanel2.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 92F));
         this.tableLayoutPanel2.Controls.Add(this.chkBlinds, 0, 2);
         this.tableLayoutPanel2.Controls.Add(this.lblWeatherDatabase, 0, 0);
         this.tableLayoutPanel2.Controls.Add(this.txtWeatherFilepath, 1, 0);
         this.tableLayoutPanel2.Controls.Add(this.btnOpen, 2, 0);
         this.tableLayoutPanel2.Controls.Add(this.lstWeatherFiles, 0, 1);
         this.tableLayoutPanel2.Dock = DockStyle.Fill;
         this.tableLayoutPanel2.Location = new Point(6, 28);
         this.tableLayoutPanel2.Margin = new Padding(6);
         this.tableLayoutPanel2.Name = "tableLayoutPanel2";
         this.tableLayoutPanel2.RowCount = 3;
         this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Absolute, 46F));
         this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
         this.tableLayoutPanel2.RowStyles.Add(new RowStyle(SizeType.Absolute, 55F));
         this.tableLayoutPanel2.Size = new Size(1259, 433);
         this.tableLayoutPanel2.TabIndex = 0;
         // 
         // chkBlinds
         // 
         this.chkBlinds.Anchor = AnchorStyles.Left;
         this.chkBlinds.AutoSize = true;
         this.tableLayoutPanel2.SetColumnSpan(this.chkBlinds, 3);
         this.chkBlinds.Location = new Point(6, 391);
         this.chkBlinds.Margin = new Padding(6);
         this.chkBlinds.Name = "chkBlinds";
         this.chkBlinds.Size = new Size(765, 29);
         this.chkBlinds.TabIndex = 0;
         this.chkBlinds.Text = "Produce additional iterations with any internal or external blinds removed from model.";
         this.chkBlinds.UseVisualStyleBackColor = true;
         // 
         // lblWeatherDatabase
         // 
         this.lblWeatherDatabase.Anchor = AnchorStyles.Left;
         this.lblWeatherDatabase.AutoSize = true;
         this.lblWeatherDatabase.Location = new Point(6, 10);
         this.lblWeatherDatabase.Margin = new Padding(6, 0, 6, 0);
         this.lblWeatherDatabase.Name = "lblWeatherDatabase";
         this.lblWeatherDatabase.Size = new Size(182, 25);
         this.lblWeatherDatabase.TabIndex = 1;
         this.lblWeatherDatabase.Text = "Weather Database:";
         // 
         // txtWeatherFilepath
         // 
         this.txtWeatherFilepath.Dock = DockStyle.Fill;
         this.txtWeatherFilepath.Location = new Point(208, 6);
         this.txtWeatherFilepath.Margin = new Padding(6);
         this.txtWeatherFilepath.Name = "txtWeatherFilepath";
         this.txtWeatherFilepath.ReadOnly = true;
         this.txtWeatherFilepath.Size = new Size(953, 29);
         this.txtWeatherFilepath.TabIndex = 2;
         this.txtWeatherFilepath.TextChanged += new EventHandler(this.txtWeatherFilepath_TextChanged);
         // 
         // btnOpen
         // 
         this.btnOpen.Dock = DockStyle.Fill;
         this.btnOpen.Location = new Point(1173, 6);
         this.btnOpen.Margin = new Padding(6);
         this.btnOpen.Name = "btnOpen";
         this.btnOpen.Size = new Size(80, 34);
         this.btnOpen.TabIndex = 3;
         this.btnOpen.Text = "...";
         this.btnOpen.UseVisualStyleBackColor = true;
         this.btnOpen.Click += new EventHandler(this.btnOpen_Click);
         // 
         // lstWeatherFiles
         // 
         this.tableLayoutPanel2.SetColumnSpan(this.lstWeatherFiles, 3);
         this.lstWeatherFiles.ColumnWidth = 200;
         this.lstWeatherFiles.Dock = DockStyle.Fill;
         this.lstWeatherFiles.FormattingEnabled = true;
         this.lstWeatherFiles.ItemHeight = 24;
         this.lstWeatherFiles.Location = new Point(6, 52);
         this.lstWeatherFiles.Margin = new Padding(6);
         this.lstWeatherFiles.MultiColumn = true;
         this.lstWeatherFiles.Name = "lstWeatherFiles";
         this.lstWeatherFiles.SelectionMode = SelectionMode.MultiExtended;
         this.lstWeatherFiles.Size = new Size(1247, 320);
         this.lstWeatherFiles.TabIndex = 4;
         // 
         // grpReportOps
         // 
         this.grpReportOps.Controls.Add(this.tableLayoutPanel3);
         this.grpReportOps.Dock = DockStyle.Fill;
         this.grpReportOps.Location = new Point(17, 485);
         this.grpReportOps.Margin = new Padding(6);
         this.grpReportOps.Name = "grpReportOps";
         this.grpReportOps.Padding = new Padding(6);
         this.grpReportOps.Size = new Size(1271, 467);
         this.grpReportOps.TabIndex = 1;
         this.grpReportOps.TabStop = false;
         this.grpReportOps.Text = "Report Options";
         // 
         // tableLayoutPanel3
         // 
         this.tableLayoutPanel3.ColumnCount = 3;
         this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 192F));
         this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 275F));
         this.tableLayoutPanel3.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
         this.tableLayoutPanel3.Controls.Add(this.lblBuildingCat, 0, 2);
         this.tableLayoutPanel3.Controls.Add(this.cmbBuildingCat, 1, 2);
         this.tableLayoutPanel3.Controls.Add(this.chkProduceReports, 0, 0);
         this.tableLayoutPanel3.Controls.Add(this.chkWeatherData, 0, 1);
         this.tableLayoutPanel3.Dock = DockStyle.Fill;
         this.tableLayoutPanel3.Location = new Point(6, 28);
         this.tableLayoutPanel3.Margin = new Padding(6);
         this.tableLayoutPanel3.Name = "tableLayoutPanel3";
         this.tableLayoutPanel3.RowCount = 4;
         this.tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Absolute, 46F));
         this.tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Absolute, 46F));
         this.tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Absolute, 46F));
         this.tableLayoutPanel3.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
         this.tableLayoutPanel3.Size = new Size(1259, 433);
         this.tableLayoutPanel3.TabIndex = 0;
         // 
         // lblBuildingCat
         // 
         this.lblBuildingCat.Anchor = AnchorStyles.Left;
         this.lblBuildingCat.AutoSize = true;
         this.lblBuildingCat.Location = new Point(6, 102);
         this.lblBuildingCat.Margin = new Padding(6, 0, 6, 0);
         this.lblBuildingCat.Name = "lblBuildingCat";
         this.lblBuildingCat.Size = new Size(172, 25);
         this.lblBuildingCat.TabIndex = 0;
         this.lblBuildingCat.Text = "Building Category:";
         // 
         // cmbBuildingCat
         // 
         this.cmbBuildingCat.Dock = DockStyle.Fill;
         this.cmbBuildingCat.DropDownStyle = ComboBoxStyle.DropDownList;
         this.cmbBuildingCat.FormattingEnabled = true;
         this.cmbBuildingCat.Location = new Point(198, 98);
         this.cmbBuildingCat.Margin = new Padding(6);
         this.cmbBuildingCat.Name = "cmbBuildingCat";
         this.cmbBuildingCat.Size = new Size(263, 32);
         this.cmbBuildingCat.TabIndex = 3;
         // 
         // chkProduceReports
         // 
         this.chkProduceReports.AutoSize = true;
         this.tableLayoutPanel3.SetColumnSpan(this.chkProduceReports, 2);
         this.chkProduceReports.Location = new Point(6, 6);
         this.chkProduceReports.Margin = new Padding(6);
         this.chkProduceReports.Name = "chkProduceReports";
         this.chkProduceReports.Size = new Size(183, 29);
         this.chkProduceReports.TabIndex = 2;
         this.chkProduceReports.Text = "Produce Reports";
         this.chkProduceReports.UseVisualStyleBackColor = true;
         this.chkProduceReports.CheckedChanged += new EventHandler(this.chkProduceReports_CheckedChanged);
         // 
         // chkWeatherData
         // 
         this.chkWeatherData.AutoSize = true;
         this.tableLayoutPanel3.SetColumnSpan(this.chkWeatherData, 2);
         this.chkWeatherData.Location = new Point(6, 52);
         this.chkWeatherData.Margin = new Padding(6);
         this.chkWeatherData.Name = "chkWeatherData";
         this.chkWeatherData.Size = new Size(303, 29);
         this.chkWeatherData.TabIndex = 4;
         this.chkWeatherData.Text = "Report Adaptive Weather Data";
         this.chkWeatherData.UseVisualStyleBackColor = true;
         // 
         // FileOpenDialogTWD
         // 
         this.FileOpenDialogTWD.FileName = "openFileDialog1";
         // 
         // pnlOptions
         // 
         this.AutoScaleDimensions = new SizeF(11F, 24F);
         this.AutoScaleMode = AutoScaleMode.Font;
         this.Controls.Add(this.tableLayoutPanel1);
         this.Margin = new Padding(11);
         this.Name = "pnlOptions";
         this.tableLayoutPanel1.ResumeLayout(false);
         this.grpFileCreate.ResumeLayout(false);
         this.tableLayoutPanel2.ResumeLayout(false);
         this.tableLayoutPanel2.PerformLayout();
         this.grpReportOps.ResumeLayout(false);
         this.tableLayoutPanel3.ResumeLayout(false);
         this.tableLayoutPanel3.PerformLayout();
         this.ResumeLayout(false);
      }
   }

   /// <summary>
   /// produceReports starts true, and selectedWeatherfiles starts empty and is filled by Validate.
   /// </summary>
   public class pnlOptionsArgs {
      public bool removeBlinds;
      public bool produceReports = true;
      public int buildingCatIndex;
      public string buildingCat;
      public bool reportWeatherData;
      public List<string> selectedWeatherfiles = new List<string>();
   }
}
