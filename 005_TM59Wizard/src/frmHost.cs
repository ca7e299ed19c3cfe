/*
 * Hosts the six-page TM59 wizard and links pages 0 to 4 to panel objects. The constructor builds
 * the panels keyed by page index and subscribes to each panel's button requests. On Next, the
 * current panel is validated, the target page is chosen, and InitPage docks that page's panel and
 * sets its localized text. Panels change or lock the wizard buttons through events handled in
 * pnl_ButtonChangeRequestEvent. Closing the form closes the thermal wall data and each helper in
 * the shared simulation list, then clears the list.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows.Forms;

using CYDAFEN.ReportGenerator;
using CYDAFEN;
using CYDAFEN.Controls;
using CYDAFEN.Controls.Wizard;

using TM59Wizard.Data;
using TM59Wizard.Other;
using TM59Wizard.Panels;
using TM59Wizard.WzdEventArgs;

using unvell.ReoGrid;
using unvell.ReoGrid.IO;

namespace TM59Wizard
{
    public partial class frmHost : Form
    {
        #region STORAGE
        /// <summary>
        /// Keys match the wizard page indexes 0 to 4; the welcome page at index 0 uses a plain
        /// pnlBase, and the finish page has no entry.
        /// </summary>
        public Dictionary<int, pnlBase> wizardControls;
        WizardForm.TWizardsButtons wzButtons = WizardForm.TWizardsButtons.wzNextBackCancel;
        #endregion

        /// <summary>
        /// Set once the gains setup panel has been initialised, so later visits to that page keep
        /// its loaded grid data instead of reloading it.
        /// </summary>
        Boolean loadedReoGridData = false;

        #region FORM INIT
        public frmHost()
        {

            InitializeComponent();

            wizardControls = new Dictionary<int, pnlBase>();
            wizardControls.Add(0, new pnlBase());
            wizardControls.Add(1, new pnlGainsSetup());
            wizardControls.Add(2, new pnlOptions());
            wizardControls.Add(3, new pnlCreationandSimulation());
            wizardControls.Add(4, new pnlReports());
            
            foreach(var obj in wizardControls.Values)
            {
                // All panels share this one handler, which acts on the single wizard control.
                obj.ButtonChangeRequestEvent += new pnlBase.ButtonRequestChangeEventHandler(pnl_ButtonChangeRequestEvent);
            }

            #region strings
            //FORM STRINGS
            this.Text = RM.GetString("frmHost_Text");

           //WELCOME PAGE
            this.pgWelcome.Title = RM.GetString("pgWelcome_Title");
            this.pgWelcome.Description2 = RM.GetString("pgWelcome_Description2");

            //Help
            this.wzdTM59.Help += new EventHandler(HelpButtonPressedEventHandler);
            #endregion
        }
        #endregion

        private void HelpButtonPressedEventHandler(object sender, EventArgs e)
        {
            // Opened where the system has a program for it; without, the wizard stays where it was.
            try
            {
                // The address puts TasVersion.TasVersionString between fixed path parts.
                System.Diagnostics.Process.Start("https://docs.cydafen.net/" + TasVersion.TasVersionString + "/tm59/" );
            }
            catch (Win32Exception)
            {
            }
        }

        #region MOVING FORWARDS IN WIZARD
        /// <summary>
        /// e.Step is the number of pages the wizard will move, and 0 keeps the user on the current
        /// page. For example, from pgCreationAndSimulation (index 3) with produceReports false,
        /// Step becomes 2, so InitPage gets page 5 and the reports page is skipped.
        /// </summary>
        private void wzdTM59_Next(object sender, CYDAFEN.Controls.Wizard.WizardForm.EventNextArgs e)
        {
            try
            {
                // If the current panel fails validation, the move is cancelled and the page-3 skip
                // below is not applied.
                if (!wizardControls[e.CurrentPage.Index].Validate())
                {
                    e.Step = 0;
                }

                if (e.Step != 0 && e.CurrentPage == pgCreationAndSimulation)
                {
                    if (!DataStorage.optionsArgs.produceReports)
                    {
                        e.Step = 2;
                    }
                }
            }
            catch(Exception ex)
            {
                // Any exception from validation or the option check is shown, and the move is
                // cancelled.
                MessageBox.Show(ex.Message.ToString(), RM.GetString("Error_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error);
                e.Step = 0;
            }

            // This also runs when Step is 0, so the current page is prepared again; on pages 3 and
            // 4 that reruns the panel's Initialise.
            InitPage(this.wzdTM59.Pages[e.CurrentPage.Index + e.Step]);

            return;
        }

        /// <summary>
        /// Prepares the page about to be shown: it turns on help, sets the localized title and
        /// description, and docks the page's panel into the page's container so it fills the
        /// container.
        /// </summary>
        void InitPage(WizardPageBase page)
        {
            page.HelpAvailable = true;

            switch (page.Index)
            {
                //Gains Setup
                case 1:
                    this.pgGainsSetup.Title = RM.GetString("pgGainsSetup_Title");
                    this.pgGainsSetup.Description = RM.GetString("pgGainsSetup_Description");

                    pnlBase pgGS = wizardControls[1];
                    this.pnlPgGainsSetup.Controls.Add(pgGS);
                    pgGS.Dock = DockStyle.Fill;

                    if (!loadedReoGridData)
                    {
                        pgGS.Initialise();
                        loadedReoGridData = true;
                    }
                    
                    break;
                //Options
                case 2:
                    this.pgOptions.Title = RM.GetString("pgOptions_Title");
                    this.pgOptions.Description = RM.GetString("pgOptions_Description");

                    pnlBase pgO = wizardControls[2];
                    pnlPgOptions.Controls.Add(pgO);
                    pgO.Dock = DockStyle.Fill;
                    break;
                //Creation and Simulation
                case 3:
                    this.pgCreationAndSimulation.Title = RM.GetString("pgCreationAndSim_Title");
                    this.pgCreationAndSimulation.Description = RM.GetString("pnlCAndS_Desc");

                    pnlBase pgCnS = wizardControls[3];
                    this.pnlPgCreationAndSimulation.Controls.Add(pgCnS);
                    pgCnS.Dock = DockStyle.Fill;

                    // Unlike the gains page, this panel and the reports panel are initialised
                    // again on every visit.
                    pgCnS.Initialise();

                    break;
                //Reports
                case 4:
                    this.pgReports.Title = RM.GetString("pgReports_Title");
                    this.pgReports.Description = RM.GetString("pgReports_Desc");

                    pnlBase pgR = wizardControls[4];
                    this.pnlPgReports.Controls.Add(pgR);
                    pgR.Dock = DockStyle.Fill;

                    pgR.Initialise();
                    break;
                //Finish
                case 5:
                    // When reports are produced, the finish page shows Back, Finish and Help;
                    // otherwise the buttons stay as last set.
                    if (DataStorage.optionsArgs.produceReports)
                    {
                        wzdTM59.WizardButtons = WizardForm.TWizardsButtons.wzBackFinishHelp;
                    }

                    this.pgFinish.Description = RM.GetString("pgFinish_Desc");
                    this.pgFinish.Title = RM.GetString("frmHost_Text");

                    //Done
                    break;
            }
        }
        #endregion

        #region PROCESSING BUTTON CHANGE REQUESTS
        /// <summary>
        /// Button-set requests are applied through Invoke, so a panel can raise them from a worker
        /// thread. Lock requests act on the wizard directly on the calling thread. A lock state
        /// other than the three listed throws NotSupportedException.
        /// </summary>
        private void pnl_ButtonChangeRequestEvent(object sender, ButtonChangeRequestEventArgs e)
        {
            if (!e.IsLockUnlock)
            {
                this.wzButtons = e.Buttons;

                Invoke(new MethodInvoker(() => {
                    wzdTM59.WizardButtons = wzButtons;
                }));
            }
            else
            {
                switch (e.ButtonState)
                {
                    case wzdBtnState.btn_lock:
                        wzdTM59.LockControls();
                        break;
                    case wzdBtnState.btn_unlock:
                        wzdTM59.UnlockControls();
                        break;
                    case wzdBtnState.btn_lock_back:
                        wzdTM59.LockBackBtn();
                        break;
                    default:
                        throw new NotSupportedException();
                }
            }
        }
        #endregion

        #region FINISHING THE WIZARD
        private void wzdTM59_Finish(object sender, CYDAFEN.Controls.Wizard.WizardForm.EventNextArgs e)
        {
            // Closing raises frmHost_FormClosing, which releases the shared simulation resources.
            this.Close();
        }

        /// <summary>
        /// Going back from the finish page leaves Back and Help; going back from the creation and
        /// simulation page shows Back, Finish and Help.
        /// </summary>
        private void wzdTM59_Back(object sender, CYDAFEN.Controls.Wizard.WizardForm.EventNextArgs e)
        {
            if (e.CurrentPage == pgFinish)
            {
                wzdTM59.WizardButtons = WizardForm.TWizardsButtons.wzBackHelp;
            }

            if (e.CurrentPage == pgCreationAndSimulation)
            {
                wzdTM59.WizardButtons = WizardForm.TWizardsButtons.wzBackFinishHelp;
            }
        }
        #endregion

        /// <summary>
        /// This runs on every close, whether through Finish or the window frame.
        /// </summary>
        private void frmHost_FormClosing(object sender, FormClosingEventArgs e)
        {
            //make sure Thermal Wall is closed
            if (DataStorage.twdData != null)
            {
                DataStorage.twdData.Close();
                DataStorage.twdData = null;
            }

            //Close Helper App (if running)
            foreach (HelperTBD helper in DataStorage.simulateList)
            {
                // Each helper is closed before the list is cleared, so no helper stays running
                // unreferenced.
                helper.Close();
            }

            //Clear simlist
            DataStorage.simulateList.Clear();
        }

    }
}
