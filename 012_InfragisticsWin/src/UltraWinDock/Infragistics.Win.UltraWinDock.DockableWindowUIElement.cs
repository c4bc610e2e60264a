namespace Infragistics.Win.UltraWinDock
{
	#region Using directives

	using Microsoft.Win32;
	using System.Drawing;	
	using System.Windows.Forms;
	using System.Drawing.Design;


	using Infragistics.Win;

	#endregion Using directives

	/// <summary>
	/// UI element which represents a dockable window in the UltraWinDock control.
	/// </summary>
	public class DockableWindowUIElement : ControlUIElementBase
	{
		private PaneUIElement	paneElement = null;

		/// <summary>
		/// Creates a new DockableWindowUIElement.
		/// </summary>
		/// <param name="control">The DockableWindow with which the element is associated.</param>
		/// <param name="dockManager">The DockManager control.</param>
		public DockableWindowUIElement( DockableWindow control, UltraDockManager dockManager ) : base( control, dockManager )
		{
		}
		/// <summary>
		/// Returns the pane associated with this window UIElement.
		/// </summary>
		public DockablePaneBase Pane
		{
			get
			{
				return ((DockableWindow)(this.Control)).ControlPane;
			}
		}

		/// <summary>
		/// The pane element is created on first use and reused on later layouts; it is not rebuilt
		/// each time.
		/// </summary>
		private PaneUIElement PaneElement
		{
			get
			{
				if ( this.paneElement == null )
					this.paneElement = new PaneUIElement( this );

				return this.paneElement;
			}
		}


		internal void SetPrimaryContext( DockablePaneBase pane )
		{
			this.PrimaryContext = pane;
		}

		/// <summary>
		/// Positions child elements of the element.
		/// </summary>
		protected override void PositionChildElements( )
		{
			// Children are cleared first, so a null pane or empty area leaves the element with no
			// children.
			this.ChildElements.Clear();
	
			// make sure we have a pane
			//
			if ( this.Pane == null )
				return;

			Rectangle paneRect = this.RectInsideBorders;

			// With zero or negative width or height the pane would have no visible area, so its
			// controls are hidden rather than placed.
			if ( paneRect.Width <= 0 || paneRect.Height <= 0 )
			{
				// cause the pane to hide it's control as well
				//
				this.Pane.HideControls();
				return;
			}

			// a pane element, and then let it add a locate element
			//
			this.PaneElement.Rect = paneRect;
			this.PaneElement.SetPane( this.Pane );
			this.ChildElements.Add( this.PaneElement );
		}
	}
}
