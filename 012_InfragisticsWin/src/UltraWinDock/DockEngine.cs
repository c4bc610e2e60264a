using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.Serialization;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraWinTabs;

namespace Infragistics.Win.UltraWinDock
{
	#region DockableControlPane

	/// <summary>
	/// A pane that shows one control, inside a <see cref="DockableWindow"/> that the dock manager
	/// places in a docking area, a floating window or the autohide flyout.
	/// </summary>
	[Serializable]
	public class DockableControlPane : DockablePaneBase, ISerializable
	{
		private Control control = null;
		private DockableWindow container = null;

		public DockableControlPane()
		{
		}

		public DockableControlPane( string key ) : base( key )
		{
		}

		/// <summary>Creates a pane for the control.</summary>
		public DockableControlPane( string key, string text, Control control ) : base( key, text )
		{
			this.control = control;
		}

		protected DockableControlPane( SerializationInfo info, StreamingContext context ) : base( info, context )
		{
		}

		/// <summary>The control the pane shows.</summary>
		public Control Control
		{
			get { return this.control; }
			set { this.control = value; }
		}

		/// <summary>The window that holds the control.</summary>
		internal DockableWindow Container
		{
			get { return this.container; }
			set { this.container = value; }
		}

		public override bool IsVisible
		{
			get { return !this.Closed; }
		}

		public override bool IsActive
		{
			get { return this.Manager != null && this.Manager.ActivePane == this; }
		}

		/// <summary>Gives the pane's control the focus.</summary>
		public override bool Activate()
		{
			if ( this.control == null || !this.control.CanFocus )
				return false;
			return this.control.Focus();
		}

		/// <summary>Whether the pane stays in place rather than being unpinned.</summary>
		internal bool Pinned
		{
			get { return !this.IsUnpinned; }
			set
			{
				if ( value && this.IsUnpinned )
					this.Pin();
				else if ( !value && !this.IsUnpinned )
					this.Unpin();
			}
		}

		/// <summary>Shows the unpinned pane flying out from its tab area.</summary>
		internal void Flyout( bool activate, bool animate )
		{
			if ( this.Manager != null && this.IsUnpinned )
				this.Manager.ShowControlPaneAutoHide( this, activate, animate );
		}

		/// <summary>Whether the pane's control takes the mnemonic character.</summary>
		internal bool CanHandleMnemonic( char charCode )
		{
			return this.control != null && Control.IsMnemonic( charCode, this.Text );
		}

		/// <summary>Activates the pane for its mnemonic character.</summary>
		internal bool ProcessMnemonic( char charCode )
		{
			return this.CanHandleMnemonic( charCode ) && this.Activate();
		}

		internal protected override DockControlBase ContainingControl
		{
			get { return this.container; }
		}

		internal protected override void HideControls()
		{
			if ( this.container != null )
				this.container.Visible = false;
		}

		internal protected override DockablePaneBase CreateNewPane()
		{
			return new DockableControlPane();
		}

		/// <summary>A control pane holds no other panes.</summary>
		internal protected override bool CanParent( DockablePaneBase pane )
		{
			return false;
		}
	}

	#endregion DockableControlPane
}
