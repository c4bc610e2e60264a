namespace Infragistics.Win.UltraWinStatusBar
{
	using System;
	using System.ComponentModel;

	#region PanelEventArgs

	/// <summary>
	/// Arguments for DoubleClickPanel event and ClickPanel event.
	/// </summary>
	public class PanelEventArgs : System.EventArgs
	{
		private UltraStatusPanel panel = null;

		/// <summary>
		/// Constructor.
		/// </summary>
		public PanelEventArgs( UltraStatusPanel panel )
		{
			// Stored as given; null is accepted.
			this.panel = panel;
		}

		/// <summary>
		/// Returns the panel.
		/// </summary>
		public UltraStatusPanel Panel
		{
			get
			{
				return this.panel;
			}
		}		
	}

	#endregion // PanelEventArgs

	#region CancelablePanelEventArgs

	/// <summary>
	/// Cancelable Panel event args.
	/// </summary>
	public class CancelablePanelEventArgs :	System.ComponentModel.CancelEventArgs
	{
		/// <summary>
		/// Cancel starts false; a handler sets it to true to stop the action.
		/// </summary>
		private UltraStatusPanel panel = null;

		/// <summary>
		/// Constructor.
		/// </summary>
		public CancelablePanelEventArgs( UltraStatusPanel panel )
		{
			this.panel = panel;
		}

		/// <summary>
		/// Returns the panel.
		/// </summary>
		public UltraStatusPanel Panel
		{
			get
			{
				return this.panel;
			}
		}		
	}

	#endregion // CancelablePanelEventArgs

	#region PanelClickEventArgs

	/// <summary>
	/// PanelClick event args.
	/// </summary>
	public class PanelClickEventArgs :	System.Windows.Forms.MouseEventArgs
	{
		private UltraStatusPanel panel = null;

		/// <summary>
		/// Constructor.
		/// </summary>
		public PanelClickEventArgs( UltraStatusPanel panel, 
			System.Windows.Forms.MouseButtons button, 
			int clicks, int x, int y )
			: base( button, clicks, x, y, 0 )
		{
			// The wheel delta is always passed as 0.
			this.panel = panel;
		}

		/// <summary>
		/// Returns the panel. This is the panel where the
		/// click originated from. This will be null if it 
		/// originated outside the window of any panel.
		/// </summary>
		public UltraStatusPanel Panel
		{
			get
			{
				return this.panel;
			}
		}			
	}

	#endregion // PanelClickEventArgs
}
