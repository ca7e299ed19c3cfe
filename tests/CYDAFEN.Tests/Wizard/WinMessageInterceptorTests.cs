/*
 * Checks that WinMessageInterceptor passes every posted TBD simulation message to
 * WindowMessageReceived, and raises TBDSimFinished only for the Done message. Messages are posted
 * into the interceptor's window queue, and the message loop is pumped until the expected event has
 * arrived.
 */
using System;
using System.Diagnostics;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using CYDAFEN.Controls;
using Xunit;

namespace CYDAFEN.Tests.Wizard
{
	public class WinMessageInterceptorTests
	{
		[DllImport("user32.dll")]
		private static extern bool PostMessage(IntPtr hWnd, int msg, IntPtr wParam, IntPtr lParam);

		/// <summary>
		/// Posts as the host does, into the window's message queue: on Windows through user32,
		/// under Mono (which has no user32) through its own WinForms back end.
		/// </summary>
		private static void Post(IntPtr handle, int msg, int wParam)
		{
			// The XplatUI type exists only in Mono's WinForms. When it is absent, the post goes
			// through user32.
			Type xplatUI = typeof(Control).Assembly.GetType("System.Windows.Forms.XplatUI");
			if (xplatUI == null)
			{
				PostMessage(handle, msg, (IntPtr)wParam, IntPtr.Zero);
				return;
			}
			Type msgType = typeof(Control).Assembly.GetType("System.Windows.Forms.Msg");
			// Mono's PostMessage is static and non-public and takes its Msg enum, so the int is
			// converted with Enum.ToObject.
			var post = xplatUI.GetMethod("PostMessage", BindingFlags.Static | BindingFlags.NonPublic, null, new[] { typeof(IntPtr), msgType, typeof(IntPtr), typeof(IntPtr) }, null);
			post.Invoke(null, new object[] { handle, Enum.ToObject(msgType, msg), (IntPtr)wParam, IntPtr.Zero });
		}

		/// <summary>
		/// The loop gives up after 5 seconds. A missing event then fails in the assertion that
		/// follows.
		/// </summary>
		private static void Pump(Func<bool> until)
		{
			var clock = Stopwatch.StartNew();
			while (!until() && clock.ElapsedMilliseconds < 5000)
				Application.DoEvents();
		}

		[Fact]
		public void SimulationDoneMessageRaisesTBDSimFinished()
		{
			var interceptor = new WinMessageInterceptor();
			int days = 0;
			bool finished = false;
			interceptor.WindowMessageReceived += m => { if ((int)m.WParam == (int)tbdSimulationMessage.Day) days++; };
			interceptor.TBDSimFinished += () => finished = true;

			Post(interceptor.getHandle(), (int)tasMessageType.TBDSimulation, (int)tbdSimulationMessage.Day);
			Pump(() => days == 1);
			// A Day message alone does not raise TBDSimFinished.
			Assert.False(finished);

			Post(interceptor.getHandle(), (int)tasMessageType.TBDSimulation, (int)tbdSimulationMessage.Done);
			Pump(() => finished);
			Assert.True(finished);
		}
	}
}
