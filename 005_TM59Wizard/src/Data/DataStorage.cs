using System.Collections.Generic;
using TM59Wizard.Panels;

namespace TM59Wizard.Data
{
    /// <summary>
    /// The run state that Program, frmHost and the panels share.
    /// </summary>
    public static class DataStorage
    {
        /// <summary>
        /// Program.Main sets this on its first run and resets the simulation state on later runs.
        /// </summary>
        public static bool alreadyRun = false;

        /// <summary>
        /// One entry per created and simulated model copy, in the order they were made.
        /// </summary>
        public static List<HelperTBD> simulateList = new List<HelperTBD>();

        public static int simulationNumber = 0;

        public static int simulationsComplete = 0;

        public static bool anySimError = false;

        /// <summary>
        /// The simulations that failed.
        /// </summary>
        public static List<string> failedSimList = new List<string>();

        /// <summary>
        /// Set by pnlOptions.Validate.
        /// </summary>
        public static pnlOptionsArgs optionsArgs = null;

        /// <summary>
        /// The weather database chosen on the options page; frmHost closes it when the wizard
        /// closes.
        /// </summary>
        public static HelperTWD twdData = null;
    }
}
