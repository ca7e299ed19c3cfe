/*
 * Checks that the required build is recorded in the registry, then unpacks the zip embedded in
 * this executable into a per-user cache folder named by the zip's SHA-256 digest, runs the
 * unpacked executable with the same arguments, and returns that process's exit code. A named mutex
 * keyed on the digest makes concurrent launchers take turns at unpacking. Each copy is written to
 * a uniquely named staging folder and then moved into place, so the cache folder only ever appears
 * complete. An existing cache is reused only when every zip entry matches it by length and hash; a
 * mismatching cache is reported and never overwritten.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Compression;
using System.Reflection;
using System.Security.Cryptography;
using System.Threading;
using System.Windows.Forms;

namespace TM59Launcher
{
    internal static class SingleFileBootstrap
    {
        [STAThread]
        private static int Main(string[] args)
        {
            try
            {
                // A null result means the requirement is met; any other value is the message to
                // show.
                string requirementError = TasBuildRequirement.GetError();

                if (requirementError != null)
                {
                    MessageBox.Show(requirementError, "Tas build required",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    // Exit code 2 means the requirement failed and 1 means any exception during
                    // extraction or launch; otherwise the child's own exit code is returned.
                    return 2;
                }

                string extractDir = ExtractPayload();

                var si = new ProcessStartInfo();
                si.FileName = Path.Combine(extractDir, "TM59Launcher.exe");
                si.WorkingDirectory = extractDir;
                si.UseShellExecute = false;
                // Each argument is requoted so that spaces, quotes and trailing backslashes reach
                // the child unchanged; an empty args array gives an empty string.
                si.Arguments = string.Join(" ", Array.ConvertAll(args, QuoteArgument));

                using (Process proc = Process.Start(si))
                {
                    proc.WaitForExit();
                    return proc.ExitCode;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Unable to launch TM59", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return 1;
            }
        }

        internal static string ExtractPayload()
        {
            using (Stream payload = Assembly.GetExecutingAssembly()
                .GetManifestResourceStream("TM59Launcher.Payload.zip"))
            {
                if (payload == null) throw new IOException("The packaged launcher payload is missing.");
                string digest;
                using (SHA256 sha = SHA256.Create())
                    digest = BitConverter.ToString(sha.ComputeHash(payload)).Replace("-", "");
                // ComputeHash reads the stream to its end, so it must be rewound before the
                // archive reads it.
                payload.Position = 0;

                string root = Path.Combine(
                    Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                    "CYDAFEN", "TM59Launcher", "Packages");
                string cache = Path.Combine(root, digest);
                Directory.CreateDirectory(root);

                // The Local\ prefix limits the mutex to the current logon session.
                using (Mutex mutex = new Mutex(false, "Local\\TM59LauncherPackage-" + digest))
                {
                    bool locked = false;
                    try
                    {
                        try { locked = mutex.WaitOne(TimeSpan.FromMinutes(2)); }
                        catch (AbandonedMutexException) { locked = true; }
                        if (!locked) throw new IOException("Another launcher is still unpacking. Please try again shortly.");

                        // leaveOpen is true because the outer using statement owns and disposes
                        // the payload stream.
                        using (ZipArchive archive = new ZipArchive(payload,
                            ZipArchiveMode.Read, true))
                    {
                        if (CacheMatches(archive, cache)) return cache;
                        // A folder that exists but fails the check is not deleted here; the user
                        // is asked to remove it.
                        if (Directory.Exists(cache))
                            throw new IOException(
                                "The launcher cache is incomplete or has changed. Close all TM59 Launcher sessions, delete this cache folder, then try again:\n" + cache);

                        // The GUID suffix keeps staging folders from parallel or crashed runs from
                        // colliding.
                        string staging = Path.Combine(root,
                            digest + "." + Guid.NewGuid().ToString("N"));
                        Directory.CreateDirectory(staging);
                        try
                        {
                            foreach (ZipArchiveEntry entry in archive.Entries)
                            {
                                string target = PayloadPath(staging, entry.FullName);
                                Directory.CreateDirectory(Path.GetDirectoryName(target));
                                using (Stream input = entry.Open())
                                using (Stream output = File.Create(target))
                                    input.CopyTo(output);
                            }
                            // The move happens only after every entry is written. Once it succeeds
                            // the staging path no longer exists, so the finally block deletes only
                            // a partial folder left by a failure.
                            Directory.Move(staging, cache);
                        }
                        finally
                        {
                            if (Directory.Exists(staging))
                                Directory.Delete(staging, true);
                        }
                        }
                        return cache;
                    }
                    finally
                    {
                        // The release happens only after a successful wait, because ReleaseMutex
                        // throws when the thread does not own the mutex.
                        if (locked) mutex.ReleaseMutex();
                    }
                }
            }
        }

        /// <summary>
        /// Resolves an entry name under the directory and throws if the result escapes it: for
        /// example, "../x" resolves to a path outside the prefix. The appended separator keeps a
        /// sibling such as "cache2" from passing as a prefix of "cache".
        /// </summary>
        private static string PayloadPath(string directory, string name)
        {
            string fullDirectory = Path.GetFullPath(directory) + Path.DirectorySeparatorChar;
            string fullTarget = Path.GetFullPath(Path.Combine(directory, name));
            if (!fullTarget.StartsWith(fullDirectory, StringComparison.OrdinalIgnoreCase))
                throw new IOException("Invalid path in launcher package.");
            return fullTarget;
        }

        /// <summary>
        /// Checks only the archive's entries, so extra files in the folder are ignored. The cheap
        /// existence and length tests run before both sides are hashed.
        /// </summary>
        private static bool CacheMatches(ZipArchive archive, string directory)
        {
            if (!Directory.Exists(directory)) return false;
            foreach (ZipArchiveEntry entry in archive.Entries)
            {
                string path = PayloadPath(directory, entry.FullName);
                if (!File.Exists(path) || new FileInfo(path).Length != entry.Length)
                    return false;
                using (SHA256 sha = SHA256.Create())
                using (Stream actual = File.OpenRead(path))
                using (Stream expected = entry.Open())
                {
                    if (BitConverter.ToString(sha.ComputeHash(actual)) !=
                        BitConverter.ToString(sha.ComputeHash(expected)))
                        return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Follows the Windows argument rules. Backslashes are literal unless they come before a
        /// quote; there each one is doubled and one more escapes the quote. Trailing backslashes
        /// are doubled because the closing quote follows them. For example, a\"b becomes "a\\\"b",
        /// c:\dir\ becomes "c:\dir\\", and an empty value becomes "".
        /// </summary>
        internal static string QuoteArgument(string value)
        {
            var quoted = new System.Text.StringBuilder("\"");
            int slashes = 0;
            foreach (char c in value)
            {
                if (c == '\\') slashes++;
                else
                {
                    if (c == '"') quoted.Append('\\', slashes * 2 + 1);
                    else quoted.Append('\\', slashes);
                    quoted.Append(c);
                    slashes = 0;
                }
            }
            quoted.Append('\\', slashes * 2);
            return quoted.Append('"').ToString();
        }
    }
}
