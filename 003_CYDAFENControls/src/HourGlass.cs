using System;
using System.Windows.Forms;

namespace CYDAFEN.Controls
{
	/// <summary>
	/// Shows the wait cursor until disposed: Using New HourGlass() ... End Using.
	/// </summary>
	public class HourGlass : IDisposable
	{
		public HourGlass()
		{
			Application.UseWaitCursor = true;
			Cursor.Current = Cursors.WaitCursor;
		}

		public void Dispose()
		{
			Application.UseWaitCursor = false;
			Cursor.Current = Cursors.Default;
		}
	}
}
