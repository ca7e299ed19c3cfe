using System;
using System.Windows.Forms;

namespace CYDAFEN.Controls
{
	/// <summary>
	/// A hidden window whose handle is given to the host, which posts its progress and completion
	/// messages (tasMessageType, in TasProgressForm2.cs) to it. Events are raised on the thread
	/// that created the interceptor.
	/// </summary>
	public class WinMessageInterceptor : NativeWindow
	{
		/// <summary>
		/// Every message of a tasMessageType; for TBDSimulation the WParam is a tbdSimulationMessage.
		/// </summary>
		public event Action<Message> WindowMessageReceived;
		/// <summary>
		/// The simulation posted Done.
		/// </summary>
		public event Action TBDSimFinished;
		/// <summary>
		/// A 3D export ended: completed, aborted or failed.
		/// </summary>
		public event Action<TasExportResult> T3DCompleteEvent;

		public WinMessageInterceptor()
		{
			// A caption is given because Mono's window creation fails on a null one.
			CreateHandle(new CreateParams { Caption = "" });
		}

		public IntPtr getHandle()
		{
			return Handle;
		}

		protected override void WndProc(ref Message m)
		{
			if (Enum.IsDefined(typeof(tasMessageType), m.Msg))
			{
				WindowMessageReceived?.Invoke(m);
				switch ((tasMessageType)m.Msg)
				{
					case tasMessageType.TBDSimulation:
						if ((int)m.WParam == (int)tbdSimulationMessage.Done)
							TBDSimFinished?.Invoke();
						break;
					case tasMessageType.T3DExportComplete:
						T3DCompleteEvent?.Invoke(TasExportResult.Success);
						break;
					case tasMessageType.T3DAborted:
						T3DCompleteEvent?.Invoke(TasExportResult.Aborted);
						break;
					case tasMessageType.T3DFailed:
						T3DCompleteEvent?.Invoke(TasExportResult.Failure);
						break;
				}
			}
			base.WndProc(ref m);
		}
	}
}
