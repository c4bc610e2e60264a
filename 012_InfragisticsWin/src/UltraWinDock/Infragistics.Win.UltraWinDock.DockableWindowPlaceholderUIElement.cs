namespace Infragistics.Win.UltraWinDock
{
	#region Using directives

    using System;
    using System.Windows.Forms;
    


	using Infragistics.Win;

	#endregion Using directives

	/// <summary>
	/// UI element which places a DockableWindow in its parent element
	/// </summary>
	public class DockableWindowPlaceholderUIElement : UIElement
	{
        private DockableControlPane pane = null;

		/// <summary>
		/// Creates a new DockableWindowPlaceholderUIElement.
		/// </summary>
		/// <param name="pane">The DockableControlPane with which the element is associated.</param>
		/// <param name="parent">The parent UIElement.</param>
		public DockableWindowPlaceholderUIElement( DockableControlPane pane, UIElement parent ) : base( parent )
		{
			this.SetPane(pane);
		}

		internal void SetPane(DockableControlPane pane)
		{
			// The pane is also the primary context, so hit tests and lookups by context find this
			// element.
			this.PrimaryContext = pane;
			this.pane = pane;
		}
        
		/// <summary>
		/// Do not draws the background of the control.
		/// </summary>
		/// <param name="drawParams">Object containing information used for painting</param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{
		}

		/// <summary>
		/// Positions child elements of the element.
		/// </summary>
		protected override void PositionChildElements( )
		{
			// The container is moved only when it is a child of this element's control; a
			// container hosted elsewhere is left alone.
			if( this.pane != null &&
				this.pane.Container != null && 
				this.Control.Contains( this.pane.Container ))
			{
			    this.pane.Container.Bounds = this.RectInsideBorders;

                // Make sure the control is visible
                this.pane.Container.Visible = true;

                ControlUIElementBase ucb = ((IUltraControlElement)this.pane.Container).MainUIElement;

			    // Dirtying the container's children while it is drawing would disturb that paint
			    // pass, so it is skipped.
			    if ( ucb != null && ! ucb.IsDrawing )
				    ucb.DirtyChildElements();
			}

			base.PositionChildElements( );
		}

		/// <summary>
		/// Returns the value indicating if this element, its children or its siblings would not draw anything.
		/// </summary>
		public override bool IsElementDrawn
		{
			get
			{
				// Returning false marks this element as drawing nothing, leaving the area to the
				// hosted control.
				return false;
			}
		}
	}
}
