/*
 * Chooser window that starts a second copy of the launcher's own executable in wizard or report
 * mode, so that work runs in a separate process while this window stays open. The wizard button
 * first asks for one existing .tbd file and passes its path. The report button passes only the
 * mode flag. Any failure to start the process is shown as an error box, and the window stays
 * usable.
 */
using System;
using System.Diagnostics;
using System.Windows;
using Microsoft.Win32;

namespace TM59Launcher
{
    public partial class MainWindow : Window
    {
        public MainWindow()
        {
            InitializeComponent();
        }

        private void LaunchWizard(object sender, RoutedEventArgs e)
        {
            var dialog = new OpenFileDialog
            {
                Title = "Select the TBD model for the TM59 wizard",
                Filter = "Tas Building Simulator (*.tbd)|*.tbd",
                CheckFileExists = true,
                Multiselect = false
            };

            // The path is wrapped in quotes so that a path with spaces arrives as the single
            // second argument that Program.Run expects after --wizard.
            if (dialog.ShowDialog(this) == true)
                Launch("--wizard \"" + dialog.FileName + "\"");
        }

        private void LaunchReport(object sender, RoutedEventArgs e)
        {
            Launch("--report");
        }

        private void Launch(string arguments)
        {
            try
            {
                var startInfo = new ProcessStartInfo();
                startInfo.FileName = typeof(Program).Assembly.Location;
                startInfo.Arguments = arguments;
                startInfo.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory;
                startInfo.UseShellExecute = false;

                // The process handle is disposed at once, and the new process is not waited on.
                using (System.Diagnostics.Process.Start(startInfo))
                {
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    this,
                    ex.Message,
                    "Unable to launch TM59",
                    MessageBoxButton.OK,
                    MessageBoxImage.Error);
            }
        }
    }
}
