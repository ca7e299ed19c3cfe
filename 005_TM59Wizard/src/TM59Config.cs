/*
 * Holds the process-wide TM59 version, which starts as V2026; SetVersion also calls
 * MainTBD.RefreshVersion after storing it.
 */
using CYDAFEN.ReportGenerator.Data.Enums;
using TM59Wizard.Data;
using System;

namespace TM59Wizard
{
    public static class TM59Config
    {
        public static TM59Version Version { get; private set; } = TM59Version.V2026;

        public static void SetVersion(TM59Version version)
        {
            Version = version;
            MainTBD.RefreshVersion();
        }
    }
}
