/*
 * Reads a build number from the 64-bit view of HKEY_LOCAL_MACHINE and returns null when it equals
 * the required value exactly. Otherwise it returns a message for the user. Access, security and
 * I/O failures while reading give a fixed message that blocks startup.
 */
using System;
using System.Security;
using System.IO;
using Microsoft.Win32;

namespace TM59Launcher
{
    internal static class TasBuildRequirement
    {
        /// <summary>
        /// The comparison is ordinal on strings, so values such as "17044.0" or " 17044" do not
        /// match.
        /// </summary>
        internal const string RequiredBuildNumber = "17044";
        internal const string TasManagerRegistryPath = @"SOFTWARE\CYDAFEN\TasManager";
        internal const string BuildNumberValueName = "BuildNumber";

        internal static string GetError()
        {
            try
            {
                // The 64-bit view is requested explicitly so that a 32-bit process reads the
                // native hive and not the redirected one.
                using (RegistryKey hklm64 = RegistryKey.OpenBaseKey(
                    RegistryHive.LocalMachine, RegistryView.Registry64))
                using (RegistryKey tasManager = hklm64.OpenSubKey(TasManagerRegistryPath, false))
                {
                    // A missing key and a missing value both become null and produce the "not
                    // found" message.
                    object value = tasManager == null
                        ? null
                        : tasManager.GetValue(BuildNumberValueName);

                    // ToString lets a value stored as a number, such as a DWORD of 17044, compare
                    // equal to the constant.
                    return Evaluate(value == null ? null : value.ToString());
                }
            }
            catch (UnauthorizedAccessException)
            {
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
            if (string.Equals(
                buildNumber,
                RequiredBuildNumber,
                StringComparison.Ordinal))
            {
                return null;
            }

            // An empty string is reported the same way as a missing value.
            string detected = string.IsNullOrEmpty(buildNumber)
                ? "No Tas build number was found."
                : "Detected Tas build: " + buildNumber + ".";

            return "TM59 Launcher requires Tas build " +
                RequiredBuildNumber + ".\n\n" + detected +
                "\nInstall Tas build " + RequiredBuildNumber +
                " before running the launcher.";
        }

        private static string UnreadableRegistry()
        {
            return "TM59 Launcher requires Tas build " +
                RequiredBuildNumber +
                ".\n\nThe installed Tas build could not be verified from the 64-bit Windows registry. Startup has been blocked.";
        }
    }
}
