/*
 * Checks the bootstrap's build gate, its argument quoting and its payload path handling.
 * TasBuildRequirement.Evaluate returns null for the one accepted build string, and otherwise
 * returns a message naming what it found. QuoteArgument is tested by round trip: the quoted
 * arguments are joined and split back by a local parser that follows the Windows rules.
 * PayloadPath is private, so it is called by reflection and must keep archive entries inside the
 * target folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;
using TM59Launcher;
using Xunit;

namespace CYDAFEN.Tests.Launcher
{
    /// <summary>The single-file bootstrap (001): its build check, argument forwarding and payload paths.</summary>
    public class BootstrapTests
    {
        [Fact]
        public void ExactBuildPasses()
        {
            // A null result means the build is accepted.
            Assert.Null(TasBuildRequirement.Evaluate("17044"));
        }

        [Theory]
        [InlineData("17045", "Detected Tas build: 17045.")]
        [InlineData(" 17044", "Detected Tas build:  17044.")]
        [InlineData("017044", "Detected Tas build: 017044.")]
        [InlineData(null, "No Tas build number was found.")]
        [InlineData("", "No Tas build number was found.")]
        public void OtherBuildsAreRefused(string build, string detected)
        {
            string message = TasBuildRequirement.Evaluate(build);
            // The comparison is exact, so a leading space or a leading zero is refused. Null and
            // empty both report that no build was found.
            Assert.StartsWith("TM59 Launcher requires Tas build 17044.\n\n" + detected + "\n", message);
        }

        [Fact]
        public void QuotedArgumentsParseBackUnchanged()
        {
            // The cases cover spaces, inner quotes, a trailing backslash, an empty string and runs
            // of backslashes with and without a following quote.
            string[] args = { "a b", "q\"x", "trailing\\", "", "a\\\\b", "c\\\"d", "\\\\", "\"", "C:\\Models\\house 1.tbd" };
            string line = string.Join(" ", Array.ConvertAll(args, SingleFileBootstrap.QuoteArgument));
            // An empty argument survives only if it is quoted as a pair of quotes, which the
            // parser's started flag turns into an empty entry.
            Assert.Equal(args, ParseWindowsCommandLine(line));
        }

        /// <summary>
        /// The Windows rules for the arguments after the program name: 2n backslashes before a quote
        /// give n and the quote opens or closes quoting, 2n+1 give n and a literal quote, backslashes
        /// elsewhere are literal, and unquoted white space ends an argument.
        /// </summary>
        private static List<string> ParseWindowsCommandLine(string line)
        {
            var args = new List<string>();
            var current = new StringBuilder();
            // started records that a token has begun, even with no characters, so "" yields an
            // empty argument while repeated spaces yield none.
            bool inQuotes = false, started = false;
            for (int i = 0; i < line.Length; i++)
            {
                char c = line[i];
                if (c == '\\')
                {
                    int slashes = 0;
                    // After the run, i is on the first non-backslash. If no quote follows, the
                    // later i-- steps back so the loop's increment lands on that character.
                    while (i < line.Length && line[i] == '\\') { slashes++; i++; }
                    if (i < line.Length && line[i] == '"')
                    {
                        // Example: three backslashes then a quote give one backslash and a literal
                        // quote. Two give one backslash, and the quote toggles quoting.
                        current.Append('\\', slashes / 2);
                        if (slashes % 2 == 1) current.Append('"');
                        else inQuotes = !inQuotes;
                    }
                    else { current.Append('\\', slashes); i--; }
                    started = true;
                }
                else if (c == '"') { inQuotes = !inQuotes; started = true; }
                else if (c == ' ' && !inQuotes)
                {
                    // Tokens that never started, such as those between consecutive spaces, are
                    // dropped.
                    if (started) args.Add(current.ToString());
                    current.Clear();
                    started = false;
                }
                else { current.Append(c); started = true; }
            }
            // The last argument has no trailing space, so it is added here.
            if (started) args.Add(current.ToString());
            return args;
        }

        private static string PayloadPath(string directory, string name)
        {
            var method = typeof(SingleFileBootstrap).GetMethod("PayloadPath", BindingFlags.NonPublic | BindingFlags.Static);
            // The reflection wrapper is unwrapped so the tests see the IOException itself.
            try { return (string)method.Invoke(null, new object[] { directory, name }); }
            catch (TargetInvocationException ex) { throw ex.InnerException; }
        }

        [Fact]
        public void PayloadEntryStaysInsideTheFolder()
        {
            string folder = Path.Combine(Path.GetTempPath(), "payload");
            // A forward slash in an entry name becomes a path under the folder.
            Assert.Equal(Path.Combine(folder, "sub", "a.dll"), PayloadPath(folder, "sub/a.dll"));
        }

        /// <summary>
        /// The cases are climbing out directly, climbing out through a subfolder, a sibling folder
        /// whose name starts with the folder's name, and an absolute path.
        /// </summary>
        [Theory]
        [InlineData("../a.dll")]
        [InlineData("sub/../../a.dll")]
        [InlineData("../payload2/a.dll")]
        [InlineData("/etc/a.dll")]
        public void PayloadEntryOutsideTheFolderIsRefused(string name)
        {
            string folder = Path.Combine(Path.GetTempPath(), "payload");
            var error = Assert.Throws<IOException>(() => PayloadPath(folder, name));
            Assert.Equal("Invalid path in launcher package.", error.Message);
        }
    }
}
