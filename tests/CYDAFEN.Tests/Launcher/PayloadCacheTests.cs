using System;
using System.IO;
using System.IO.Compression;
using System.Security.Cryptography;
using TM59Launcher;
using Xunit;

namespace CYDAFEN.Tests.Launcher
{
    /// <summary>
    /// The bootstrap unpacks its embedded payload (002's output) under the local application data
    /// folder, which Mono takes from XDG_DATA_HOME; pointing that at a fresh folder gives a fresh cache.
    /// </summary>
    public class PayloadCacheTests
    {
        [Fact]
        public void PayloadIsUnpackedOnceThenReusedAndAChangedCacheIsRefused()
        {
            string data = Path.Combine(Path.GetTempPath(), "tm59-cache-" + Guid.NewGuid().ToString("N"));
            string saved = Environment.GetEnvironmentVariable("XDG_DATA_HOME");
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", data);
            try
            {
                byte[] payload;
                using (Stream resource = typeof(SingleFileBootstrap).Assembly.GetManifestResourceStream("TM59Launcher.Payload.zip"))
                using (var copy = new MemoryStream())
                {
                    resource.CopyTo(copy);
                    payload = copy.ToArray();
                }
                string digest;
                using (SHA256 sha = SHA256.Create())
                    digest = BitConverter.ToString(sha.ComputeHash(payload)).Replace("-", "");

                string cache = SingleFileBootstrap.ExtractPayload();
                Assert.Equal(Path.Combine(data, "CYDAFEN", "TM59Launcher", "Packages", digest), cache);
                Assert.Single(Directory.GetDirectories(Path.GetDirectoryName(cache)));
                using (var archive = new ZipArchive(new MemoryStream(payload)))
                {
                    Assert.Contains(archive.Entries, e => e.FullName == "TM59Launcher.exe");
                    foreach (ZipArchiveEntry entry in archive.Entries)
                        Assert.Equal(entry.Length, new FileInfo(Path.Combine(cache, entry.FullName)).Length);
                }

                // A matching cache is reused as it stands: a file the payload lacks survives.
                string extra = Path.Combine(cache, "extra.txt");
                File.WriteAllText(extra, "kept");
                Assert.Equal(cache, SingleFileBootstrap.ExtractPayload());
                Assert.True(File.Exists(extra));

                // A cache whose files changed is never overwritten.
                File.WriteAllText(Path.Combine(cache, "TM59Launcher.exe"), "changed");
                var error = Assert.Throws<IOException>(() => SingleFileBootstrap.ExtractPayload());
                Assert.Contains("The launcher cache is incomplete or has changed.", error.Message);
            }
            finally
            {
                Environment.SetEnvironmentVariable("XDG_DATA_HOME", saved);
                if (Directory.Exists(data)) Directory.Delete(data, true);
            }
        }
    }
}
