/*
 * Entry point that first checks the installed Tas build in the 64-bit registry, then picks a mode
 * from the command line. With no arguments it opens the WPF chooser. With --wizard and a .tbd path
 * it opens that model read-only and runs the TM59 wizard on it. With --report it opens the
 * domestic overheating report host. A build mismatch returns exit code 2, any exception caught in
 * Main is shown in a message box and returns 1, and success returns 0 or the chooser's exit code.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Windows.Forms;
using CYDAFEN.ReportGenerator;
using Microsoft.Win32;
using TBD;
using TM59Wizard.RunAsDll;

namespace TM59Launcher
{
    internal static class Program
    {
        [STAThread]
        public static int Main(string[] args)
        {
            try
            {
                // A non-null message means the check failed. It is shown as a warning, and the
                // process exits with 2 before Run is reached.
                var tasBuildRequirementError = TasBuildRequirement.GetError();
                if (tasBuildRequirementError != null)
                {
                    MessageBox.Show(
                        tasBuildRequirementError,
                        "Tas build required",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning);
                    return 2;
                }

                // Run is kept out of Main so that the CYDAFEN, TBD and wizard types it uses are only
                // resolved after the build check has passed.
                return Run(args);
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    ex.Message,
                    "Unable to launch TM59",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
                return 1;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int Run(string[] args)
        {
            // The chooser's buttons relaunch this executable with one of the two argument forms
            // checked below.
            if (args.Length == 0)
                return RunChooser();

            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);

            // Arguments must match exactly, either --wizard plus one path or --report alone.
            // Anything else throws, and Main shows the usage text and returns 1.
            if (args.Length == 2 && args[0] == "--wizard")
                RunWizard(args[1]);
            else if (args.Length == 1 && args[0] == "--report")
                RunReport();
            else
                throw new ArgumentException("Usage: TM59Launcher.exe [--wizard \"model.tbd\" | --report]");

            return 0;
        }

        /// <summary>
        /// NoInlining keeps the WPF assemblies unloaded until this path is actually taken.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static int RunChooser()
        {
            var application = new System.Windows.Application();
            return application.Run(new MainWindow());
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void RunWizard(string path)
        {
            // The path is made absolute before the checks, so the wizard receives the same full
            // path that was validated.
            path = Path.GetFullPath(path);

            if (!File.Exists(path) ||
                !string.Equals(Path.GetExtension(path), ".tbd", StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("Please select an existing TBD file.");

            var document = new TBDDocument();

            try
            {
                var openResult = document.openReadOnly(path);

                // A zero return from openReadOnly is treated as failure to open the file.
                if (openResult == 0)
                    throw new System.IO.IOException("Could not open the TBD file: " + path);

                var application = new TM59WizardApp();
                application.SetPointer(document, path);
                application.RunTM59Wizard();
            }
            finally
            {
                // The nested finally releases the COM object even if close throws.
                try
                {
                    document.close();
                }
                finally
                {
                    if (Marshal.IsComObject(document))
                        Marshal.ReleaseComObject(document);
                }
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void RunReport()
        {
            using (var host = new frmHost())
                host.LaunchReport(
                    reportEnums.LaunchClient.TasManager,
                    reportEnums.ReportType.DomesticOverheating_2017);
        }
    }

    /// <summary>
    /// Startup is allowed only when the registry build string exactly equals RequiredBuildNumber;
    /// any other value blocks it.
    /// </summary>
    internal static class TasBuildRequirement
    {
        internal const string RequiredBuildNumber = "17044";
        internal const string TasManagerRegistryPath = @"SOFTWARE\CYDAFEN\TasManager";
        internal const string BuildNumberValueName = "BuildNumber";

        internal static string GetError()
        {
            try
            {
                // The 64-bit registry view is requested explicitly, so the same hive is read
                // whether this process runs as 32-bit or 64-bit.
                using (var baseKey = RegistryKey.OpenBaseKey(
                    RegistryHive.LocalMachine,
                    RegistryView.Registry64))
                using (var taskManagerKey = baseKey.OpenSubKey(TasManagerRegistryPath, writable: false))
                {
                    // A missing key or value yields null, which Evaluate reports as no build
                    // number found.
                    var buildNumber = taskManagerKey?.GetValue(BuildNumberValueName)?.ToString();
                    return Evaluate(buildNumber);
                }
            }
            catch (UnauthorizedAccessException)
            {
                // A registry that cannot be read blocks startup rather than letting it proceed.
                return UnreadableRegistry();
            }
            catch (SecurityException)
            {
                return UnreadableRegistry();
            }
            catch (IOException)
            {
                return UnreadableRegistry();
            }
        }

        internal static string Evaluate(string buildNumber)
        {
            // This is an ordinal, exact comparison. For example, "17044" returns null, while
            // "17045" or "17044 " returns a message naming the detected value.
            if (string.Equals(buildNumber, RequiredBuildNumber, StringComparison.Ordinal))
                return null;

            // Both null and "" produce the text saying no build number was found.
            var detected = string.IsNullOrEmpty(buildNumber)
                ? "No Tas build number was found."
                : "Detected Tas build: " + buildNumber + ".";

            return "TM59 Launcher requires Tas build " + RequiredBuildNumber + ".\n\n" +
                   detected + "\n" +
                   "Install Tas build " + RequiredBuildNumber + " before running the launcher.";
        }

        private static string UnreadableRegistry()
        {
            return "TM59 Launcher requires Tas build " + RequiredBuildNumber + ".\n\n" +
                   "The installed Tas build could not be verified from the 64-bit Windows registry. " +
                   "Startup has been blocked.";
        }
    }
}
