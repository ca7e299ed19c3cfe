using TM59Wizard.Data;
using TM59Wizard.Other;
using CYDAFEN.Controls;

using System;
using System.Threading;
using System.Windows.Forms;

namespace TM59Wizard
{
    /// <summary>
    /// Entry point for standalone runs; TM59WizardApp also calls Main when a host application
    /// launches the wizard.
    /// </summary>
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            try
            {
                Application.EnableVisualStyles();

                // When the flag is set, the shared simulation state in DataStorage is reset, so
                // the run starts with an empty list, zero counters and no recorded failures.
                if (!DataStorage.alreadyRun)
                {
                    Application.SetCompatibleTextRenderingDefault(false);
                    DataStorage.alreadyRun = true;
                }
                else
                {
                    DataStorage.simulateList.Clear();
                    DataStorage.simulationNumber = 0;
                    DataStorage.simulationsComplete = 0;
                    DataStorage.anySimError = false;
                    DataStorage.failedSimList.Clear();
                }

                // Set before frmHost is built, because its constructor reads localised strings.
                Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.GetCultureInfo(RM.OurLanguage());
                Application.Run(new frmHost());
            }
            catch (Exception ex)
            {
                // Any exception that escapes the wizard is only shown as a message, and then Main
                // returns.
                MessageBox.Show(ex.Message.ToString());
            }
        }
    }
}
