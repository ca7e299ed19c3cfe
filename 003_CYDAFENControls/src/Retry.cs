using System;
using System.Threading;

namespace CYDAFEN.Controls
{
	public static class Retry
	{
		/// <summary>
		/// Runs the action, and again after delayMs each time it throws, up to tries runs in all.
		/// The last run's exception is passed on.
		/// </summary>
		public static void RetryAction(Action action, int tries, int delayMs)
		{
			for (int attempt = 1; ; attempt++)
			{
				try
				{
					action();
					return;
				}
				catch (Exception) when (attempt < tries)
				{
					Thread.Sleep(delayMs);
				}
			}
		}
	}
}
