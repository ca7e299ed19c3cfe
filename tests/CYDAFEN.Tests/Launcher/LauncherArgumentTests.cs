/*
 * Calls the launcher's non-public Program.Run by reflection and checks that bad arguments and a
 * wizard path that is missing or has the wrong extension raise ArgumentException with fixed
 * messages.
 */
using System;
using System.IO;
using System.Reflection;
using Xunit;

namespace CYDAFEN.Tests.Launcher
{
    /// <summary>
    /// The launcher's (002) argument handling. Its Program.Run is reached by reflection: 002 and 001
    /// both declare TM59Launcher.TasBuildRequirement, so only 001 opens its internals to the tests.
    /// </summary>
    public class LauncherArgumentTests
    {
        private static int Run(params string[] args)
        {
            // The assembly is loaded by name because the types cannot be referenced directly.
            MethodInfo run = Assembly.Load("TM59Launcher").GetType("TM59Launcher.Program")
                .GetMethod("Run", BindingFlags.NonPublic | BindingFlags.Static);
            // The wrapper is unwrapped so Assert.Throws sees the ArgumentException Run raised.
            try { return (int)run.Invoke(null, new object[] { args }); }
            catch (TargetInvocationException ex) { throw ex.InnerException; }
        }

        [Theory]
        [InlineData("--help")]
        [InlineData("--wizard")]
        [InlineData("--report extra")]
        public void OtherArgumentsAreAUsageError(string line)
        {
            // Splitting on spaces makes "--report extra" two arguments.
            var error = Assert.Throws<ArgumentException>(() => Run(line.Split(' ')));
            Assert.Equal("Usage: TM59Launcher.exe [--wizard \"model.tbd\" | --report]", error.Message);
        }

        [Theory]
        [InlineData("missing.tbd", false)]
        [InlineData("model.txt", true)]
        public void WizardNeedsAnExistingTbdFile(string name, bool create)
        {
            // A GUID prefix keeps names unique. "missing.tbd" is never created, while "model.txt"
            // exists but lacks the .tbd extension, and both get the same message.
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + name);
            if (create) File.WriteAllText(path, "");
            try
            {
                var error = Assert.Throws<ArgumentException>(() => Run("--wizard", path));
                Assert.Equal("Please select an existing TBD file.", error.Message);
            }
            finally
            {
                // File.Delete does not throw when the file is absent, as in the missing-file case.
                File.Delete(path);
            }
        }
    }
}
