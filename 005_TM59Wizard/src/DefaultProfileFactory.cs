/*
 * Picks the embedded JSON resource of default profiles that matches the process-wide TM59 version
 * and wraps it in a provider; a version value other than V2017 or V2026 throws
 * NotSupportedException.
 */
using System;
using CYDAFEN.ReportGenerator.Data.Enums;
using TM59Wizard; // TM59Config

namespace TM59Wizard
{
    public static class DefaultProfileFactory
    {
        public static IDefaultProfileProvider Create()
        {
            var version = TM59Config.Version;

            switch (version)
            {
                case TM59Version.V2017:
                    return new EmbeddedJsonProfileProvider("TM59Wizard.Defaults.2017.json");
                case TM59Version.V2026:
                    return new EmbeddedJsonProfileProvider("TM59Wizard.Defaults.2026.json");
                default:
                    throw new NotSupportedException();
            }
        }
    }
}
