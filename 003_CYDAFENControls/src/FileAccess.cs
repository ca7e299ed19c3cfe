using System;
using System.IO;
using System.Runtime.InteropServices;

namespace CYDAFEN.Controls
{
	/// <summary>
	/// File checks made before a document is handed to the host, and release of the host's COM
	/// documents. Inside this namespace the name hides System.IO.FileAccess, which is therefore
	/// written out in full.
	/// </summary>
	public static class FileAccess
	{
		/// <summary>
		/// Releases a COM object. Anything that is not one (a managed stand-in, or null) is left
		/// alone, since Marshal.ReleaseComObject throws on it.
		/// </summary>
		public static void ClearCOMObject(object comObject)
		{
			if (comObject != null && Marshal.IsComObject(comObject))
				Marshal.ReleaseComObject(comObject);
		}

		/// <summary>
		/// True when the file exists and can be opened for reading and writing with no one else
		/// holding it open.
		/// </summary>
		public static bool TryOpenFile(string path)
		{
			return TryOpen(() => File.Open(path, FileMode.Open, System.IO.FileAccess.ReadWrite, FileShare.None), false);
		}

		/// <summary>
		/// True when the file exists and can be opened for reading, which fails only while someone
		/// else writes to it or holds it exclusively. With throwOnError the failure is thrown
		/// instead of returned as false.
		/// </summary>
		public static bool TryOpenFileReadOnly(string path, bool throwOnError = false)
		{
			return TryOpen(() => File.OpenRead(path), throwOnError);
		}

		/// <summary>
		/// True when the file exists but cannot be opened for reading and writing, so someone
		/// has it open. A missing file is not open.
		/// </summary>
		public static bool IsFileOpen(string path)
		{
			return File.Exists(path) && !TryOpenFile(path);
		}

		/// <summary>
		/// True when the file exists but cannot even be opened for reading.
		/// </summary>
		public static bool IsFileOpenReadOnly(string path)
		{
			return File.Exists(path) && !TryOpenFileReadOnly(path);
		}

		private static bool TryOpen(Func<FileStream> open, bool throwOnError)
		{
			try
			{
				open().Dispose();
				return true;
			}
			catch (Exception ex) when (!throwOnError && (ex is IOException || ex is UnauthorizedAccessException))
			{
				return false;
			}
		}
	}
}
