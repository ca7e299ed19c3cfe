using Microsoft.Win32;

namespace CYDAFEN.Controls
{
	public static class TasVersion
	{
		/// <summary>
		/// The host's build number as its installer records it (the value the launcher checks),
		/// read from the 64-bit registry view; null when it is not recorded.
		/// </summary>
		public static string TasVersionString
		{
			get
			{
				using (var baseKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64))
				using (var key = baseKey.OpenSubKey(@"SOFTWARE\CYDAFEN\TasManager"))
				{
					return key?.GetValue("BuildNumber")?.ToString();
				}
			}
		}
	}
}
