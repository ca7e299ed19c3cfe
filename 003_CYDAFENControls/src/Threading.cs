using System;
using System.Windows.Forms;

namespace CYDAFEN.Controls
{
	public static class Threading
	{
		/// <summary>
		/// Runs the action on the control's UI thread, waiting for it when called from another
		/// thread.
		/// </summary>
		public static void SafeInvoke(this Control control, Action action)
		{
			if (control.InvokeRequired)
				control.Invoke(action);
			else
				action();
		}
	}
}
