/*
 * Tests the FileAccess helpers against temporary files held open by a FileStream with different
 * share modes. TryOpenFile and TryOpenFileReadOnly report whether the file can be opened.
 * IsFileOpen and IsFileOpenReadOnly report whether it is held.
 */
using System.IO;
using Xunit;
using FileAccess = CYDAFEN.Controls.FileAccess;

namespace CYDAFEN.Tests.Wizard
{
	public class FileAccessTests
	{
		private static string NewFile()
		{
			// GetTempFileName creates the file, so it exists before it is written.
			string path = Path.GetTempFileName();
			File.WriteAllText(path, "model");
			return path;
		}

		[Fact]
		public void FreeFileOpensBothWays()
		{
			string path = NewFile();
			Assert.True(FileAccess.TryOpenFile(path));
			// With false as the second argument, a failed read-only open returns false. With true,
			// it throws IOException, as tested below.
			Assert.True(FileAccess.TryOpenFileReadOnly(path, false));
			Assert.False(FileAccess.IsFileOpen(path));
			Assert.False(FileAccess.IsFileOpenReadOnly(path));
			File.Delete(path);
		}

		[Fact]
		public void FileHeldForReadingOpensOnlyReadOnly()
		{
			string path = NewFile();
			// A reader that shares only reading blocks a writing open but still allows a read-only
			// one.
			using (new FileStream(path, FileMode.Open, System.IO.FileAccess.Read, FileShare.Read))
			{
				Assert.False(FileAccess.TryOpenFile(path));
				Assert.True(FileAccess.IsFileOpen(path));
				Assert.True(FileAccess.TryOpenFileReadOnly(path));
				Assert.False(FileAccess.IsFileOpenReadOnly(path));
			}
			File.Delete(path);
		}

		[Fact]
		public void LockedFileOpensNeitherWay()
		{
			string path = NewFile();
			// FileShare.None blocks both kinds of open.
			using (new FileStream(path, FileMode.Open, System.IO.FileAccess.ReadWrite, FileShare.None))
			{
				Assert.False(FileAccess.TryOpenFile(path));
				Assert.False(FileAccess.TryOpenFileReadOnly(path, false));
				Assert.True(FileAccess.IsFileOpenReadOnly(path));
				Assert.Throws<IOException>(() => FileAccess.TryOpenFileReadOnly(path, true));
			}
			File.Delete(path);
		}

		[Fact]
		public void MissingFileDoesNotOpenAndIsNotOpen()
		{
			// A random name that is never created: every check returns false.
			string path = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
			Assert.False(FileAccess.TryOpenFile(path));
			Assert.False(FileAccess.TryOpenFileReadOnly(path));
			Assert.False(FileAccess.IsFileOpen(path));
			Assert.False(FileAccess.IsFileOpenReadOnly(path));
		}

		[Fact]
		public void ClearCOMObjectLeavesManagedObjectsAlone()
		{
			// Passes if neither a plain managed object nor null throws.
			FileAccess.ClearCOMObject(new object());
			FileAccess.ClearCOMObject(null);
		}
	}
}
