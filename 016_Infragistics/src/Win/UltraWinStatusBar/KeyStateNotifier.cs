using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Arguments of a key state change: the key and whether it is now on.
	/// </summary>
	public class StatusBarEventArgs : EventArgs
	{
		public StatusBarEventArgs(Keys keyCode, bool isKeyDown)
		{
			this.KeyCode = keyCode;
			this.IsKeyDown = isKeyDown;
		}

		public Keys KeyCode { get; private set; }

		public bool IsKeyDown { get; private set; }
	}

	/// <summary>
	/// Watches the lock keys on the status bar timer and reports each change.
	/// </summary>
	internal static class KeyStateNotifier
	{
		private static readonly Keys[] watchedKeys = { Keys.NumLock, Keys.CapsLock, Keys.Scroll, Keys.Insert };
		private static readonly bool[] lastStates = new bool[watchedKeys.Length];
		private static StatusBarEventHandler keyStateChanged;

		public static event StatusBarEventHandler KeyStateChanged
		{
			add
			{
				if (keyStateChanged == null)
				{
					ReadStates(false);
					TimerManager.TimeElapsed += OnTimeElapsed;
				}
				keyStateChanged += value;
			}
			remove
			{
				keyStateChanged -= value;
				if (keyStateChanged == null)
					TimerManager.TimeElapsed -= OnTimeElapsed;
			}
		}

		private static void OnTimeElapsed(object sender, EventArgs e)
		{
			ReadStates(true);
		}

		private static void ReadStates(bool notify)
		{
			for (int i = 0; i < watchedKeys.Length; i++)
			{
				bool state;
				try
				{
					state = Control.IsKeyLocked(watchedKeys[i]);
				}
				catch (NotSupportedException)
				{
					continue;
				}
				if (state == lastStates[i])
					continue;
				lastStates[i] = state;
				if (notify && keyStateChanged != null)
					keyStateChanged(null, new StatusBarEventArgs(watchedKeys[i], state));
			}
		}
	}
}
