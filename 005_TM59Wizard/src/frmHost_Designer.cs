/*
 * Designer half of frmHost. It creates the wizard control and its six pages: welcome, gains setup,
 * options, creation and simulation, reports and finish. Their Index values 0 to 5 match their
 * order in the Pages array, which wzdTM59_Next relies on. Each of the four middle pages holds an
 * empty docked panel that frmHost later fills. The Next, Finish, Back and FormClosing events are
 * wired to handlers in frmHost. Titles and descriptions set here are defaults that frmHost partly
 * replaces with localized strings.
 */
namespace TM59Wizard
{
    partial class frmHost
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmHost));
            this.wzdTM59 = new CYDAFEN.Controls.Wizard.WizardForm();
            this.pgWelcome = new CYDAFEN.Controls.Wizard.WizardWelcomePage();
            this.pgGainsSetup = new CYDAFEN.Controls.Wizard.WizardPageBase();
            this.pnlPgGainsSetup = new System.Windows.Forms.Panel();
            this.pgOptions = new CYDAFEN.Controls.Wizard.WizardPageBase();
            this.pnlPgOptions = new System.Windows.Forms.Panel();
            this.pgCreationAndSimulation = new CYDAFEN.Controls.Wizard.WizardPageBase();
            this.pnlPgCreationAndSimulation = new System.Windows.Forms.Panel();
            this.pgReports = new CYDAFEN.Controls.Wizard.WizardPageBase();
            this.pnlPgReports = new System.Windows.Forms.Panel();
            this.pgFinish = new CYDAFEN.Controls.Wizard.WizardFinalPage();
            this.pgGainsSetup.SuspendLayout();
            this.pgOptions.SuspendLayout();
            this.pgCreationAndSimulation.SuspendLayout();
            this.pgReports.SuspendLayout();
            this.SuspendLayout();
            // 
            // wzdTM59
            // 
            this.wzdTM59.Dock = System.Windows.Forms.DockStyle.Fill;
            this.wzdTM59.Location = new System.Drawing.Point(0, 0);
            this.wzdTM59.Name = "wzdTM59";
            this.wzdTM59.PageIndex = 0;
            this.wzdTM59.Pages.AddRange(new CYDAFEN.Controls.Wizard.WizardPageBase[] {
            this.pgWelcome,
            this.pgGainsSetup,
            this.pgOptions,
            this.pgCreationAndSimulation,
            this.pgReports,
            this.pgFinish});
            this.wzdTM59.Size = new System.Drawing.Size(984, 712);
            this.wzdTM59.TabIndex = 0;
            this.wzdTM59.Next += new CYDAFEN.Controls.Wizard.WizardForm.WizardNextEventHandler(this.wzdTM59_Next);
            this.wzdTM59.Finish += new CYDAFEN.Controls.Wizard.WizardForm.WizardNextEventHandler(this.wzdTM59_Finish);
            this.wzdTM59.Back += new CYDAFEN.Controls.Wizard.WizardForm.WizardNextEventHandler(this.wzdTM59_Back);
            // 
            // pgWelcome
            // 
            this.pgWelcome.BackColor = System.Drawing.Color.White;
            this.pgWelcome.Description = "";
            this.pgWelcome.Description2 = "This wizard will help set up the gains for the TM59 assessment, along with produc" +
    "ing the TM59 domestic overheating report.";
            this.pgWelcome.Index = 0;
            this.pgWelcome.Name = "pgWelcome";
            this.pgWelcome.Size = new System.Drawing.Size(984, 665);
            this.pgWelcome.TabIndex = 0;
            this.pgWelcome.Title = "Welcome to the TM59 Domestic Overheating Wizard";
            this.pgWelcome.WizardPageParent = this.wzdTM59;
            // 
            // pgGainsSetup
            // 
            this.pgGainsSetup.Controls.Add(this.pnlPgGainsSetup);
            this.pgGainsSetup.Description = null;
            this.pgGainsSetup.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgGainsSetup.Index = 1;
            this.pgGainsSetup.Location = new System.Drawing.Point(0, 0);
            this.pgGainsSetup.Name = "pgGainsSetup";
            this.pgGainsSetup.Size = new System.Drawing.Size(968, 601);
            this.pgGainsSetup.TabIndex = 0;
            this.pgGainsSetup.Title = null;
            this.pgGainsSetup.WizardPageParent = this.wzdTM59;
            // 
            // pnlPgGainsSetup
            // 
            this.pnlPgGainsSetup.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPgGainsSetup.Location = new System.Drawing.Point(0, 0);
            this.pnlPgGainsSetup.Name = "pnlPgGainsSetup";
            this.pnlPgGainsSetup.Size = new System.Drawing.Size(968, 601);
            this.pnlPgGainsSetup.TabIndex = 0;
            // 
            // pgOptions
            // 
            this.pgOptions.Controls.Add(this.pnlPgOptions);
            this.pgOptions.Description = null;
            this.pgOptions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgOptions.Index = 2;
            this.pgOptions.Location = new System.Drawing.Point(0, 0);
            this.pgOptions.Name = "pgOptions";
            this.pgOptions.Size = new System.Drawing.Size(968, 601);
            this.pgOptions.TabIndex = 0;
            this.pgOptions.Title = null;
            this.pgOptions.WizardPageParent = this.wzdTM59;
            // 
            // pnlPgOptions
            // 
            this.pnlPgOptions.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPgOptions.Location = new System.Drawing.Point(0, 0);
            this.pnlPgOptions.Name = "pnlPgOptions";
            this.pnlPgOptions.Size = new System.Drawing.Size(968, 601);
            this.pnlPgOptions.TabIndex = 0;
            // 
            // pgCreationAndSimulation
            // 
            this.pgCreationAndSimulation.Controls.Add(this.pnlPgCreationAndSimulation);
            this.pgCreationAndSimulation.Description = null;
            this.pgCreationAndSimulation.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgCreationAndSimulation.Index = 3;
            this.pgCreationAndSimulation.Location = new System.Drawing.Point(0, 0);
            this.pgCreationAndSimulation.Name = "pgCreationAndSimulation";
            this.pgCreationAndSimulation.Size = new System.Drawing.Size(968, 601);
            this.pgCreationAndSimulation.TabIndex = 0;
            this.pgCreationAndSimulation.Title = null;
            this.pgCreationAndSimulation.WizardPageParent = this.wzdTM59;
            // 
            // pnlPgCreationAndSimulation
            // 
            this.pnlPgCreationAndSimulation.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPgCreationAndSimulation.Location = new System.Drawing.Point(0, 0);
            this.pnlPgCreationAndSimulation.Name = "pnlPgCreationAndSimulation";
            this.pnlPgCreationAndSimulation.Size = new System.Drawing.Size(968, 601);
            this.pnlPgCreationAndSimulation.TabIndex = 0;
            // 
            // pgReports
            // 
            this.pgReports.Controls.Add(this.pnlPgReports);
            this.pgReports.Description = null;
            this.pgReports.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgReports.Index = 4;
            this.pgReports.Location = new System.Drawing.Point(0, 0);
            this.pgReports.Name = "pgReports";
            this.pgReports.Size = new System.Drawing.Size(968, 601);
            this.pgReports.TabIndex = 0;
            this.pgReports.Title = null;
            this.pgReports.WizardPageParent = this.wzdTM59;
            // 
            // pnlPgReports
            // 
            this.pnlPgReports.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlPgReports.Location = new System.Drawing.Point(0, 0);
            this.pnlPgReports.Name = "pnlPgReports";
            this.pnlPgReports.Size = new System.Drawing.Size(968, 601);
            this.pnlPgReports.TabIndex = 0;
            // 
            // pgFinish
            // 
            this.pgFinish.BackColor = System.Drawing.Color.White;
            this.pgFinish.Description = "";
            this.pgFinish.Description2 = "";
            this.pgFinish.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pgFinish.FinishPage = true;
            this.pgFinish.Index = 5;
            this.pgFinish.Location = new System.Drawing.Point(0, 0);
            this.pgFinish.Name = "pgFinish";
            this.pgFinish.Size = new System.Drawing.Size(984, 665);
            this.pgFinish.TabIndex = 0;
            this.pgFinish.Title = "";
            this.pgFinish.WelcomePage = true;
            this.pgFinish.WizardPageParent = this.wzdTM59;
            // 
            // frmHost
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(984, 712);
            this.Controls.Add(this.wzdTM59);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MinimumSize = new System.Drawing.Size(1000, 750);
            this.Name = "frmHost";
            this.Text = "TM59 Domestic Overheating Wizard";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmHost_FormClosing);
            this.pgGainsSetup.ResumeLayout(false);
            this.pgOptions.ResumeLayout(false);
            this.pgCreationAndSimulation.ResumeLayout(false);
            this.pgReports.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion

        private CYDAFEN.Controls.Wizard.WizardForm wzdTM59;
        private CYDAFEN.Controls.Wizard.WizardWelcomePage pgWelcome;
        private CYDAFEN.Controls.Wizard.WizardPageBase pgGainsSetup;
        private System.Windows.Forms.Panel pnlPgGainsSetup;
        private CYDAFEN.Controls.Wizard.WizardPageBase pgOptions;
        private System.Windows.Forms.Panel pnlPgOptions;
        private CYDAFEN.Controls.Wizard.WizardPageBase pgCreationAndSimulation;
        private System.Windows.Forms.Panel pnlPgCreationAndSimulation;
        private CYDAFEN.Controls.Wizard.WizardPageBase pgReports;
        private CYDAFEN.Controls.Wizard.WizardFinalPage pgFinish;
        private System.Windows.Forms.Panel pnlPgReports;
    }
}
