/*
 * Lays out the main element of a window docking area. On each layout pass the previous child
 * elements are set aside and reused where possible. For a docked, non-floating pane, a splitter
 * bar is placed on the edge facing the rest of the container: the right edge for left-docked
 * panes, the left edge for right-docked, the top for bottom-docked and the bottom for top-docked.
 * The rectangle that remains goes to a single pane element.
 */
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
    /// <summary>
    /// The main UI element of a <see cref="WindowDockingArea"/>.
    /// </summary>
	public class WindowDockingAreaUIElement : ControlUIElementBase
	{
		/// <summary>
		/// Initializes a new <see cref="WindowDockingAreaUIElement"/>
		/// </summary>
		/// <param name="control">The <see cref="WindowDockingArea"/> that owns the element</param>
		/// <param name="dockManager">The owning <see cref="UltraDockManager"/></param>
		public WindowDockingAreaUIElement(WindowDockingArea control, UltraDockManager dockManager) : base(control, dockManager)
		{
		}

		#region Properties

        /// <summary>
        /// Gets the <see cref="DockAreaPane"/> displayed by the docking area.
        /// </summary>
		public DockAreaPane DockAreaPane
		{
			get
			{
				return ((WindowDockingArea)this.Control).DockAreaPane;
			}
		}

		#endregion // Properties

		#region Methods

		/// <summary>
		/// Makes the pane the element's PrimaryContext.
		/// </summary>
		internal void SetPrimaryPane(DockAreaPane pane)
		{
			this.PrimaryContext = pane;
		}

        /// <summary>
        /// Overriden. Positions the splitter and the pane element.
        /// </summary>
		protected override void PositionChildElements()
		{
			// The old children are kept so matching splitter and pane elements can be taken out of
			// them and reused instead of recreated.
			UIElementsCollection oldElements = this.ChildElements;
			this.childElementsCollection = null;

			DockAreaPane pane = this.DockAreaPane;
			if ( null == pane )
				return;

			if ( null != pane.Manager )
			{
				Rectangle rect = this.RectInsideBorders;

				// The splitter goes first because it shrinks rect by reference, so the pane
				// element gets only the space left over.
				if ( pane.DockedLocation != DockedLocation.Floating )
					this.AddSplitterElement( ref rect, pane, oldElements );

				// If no space is left, no pane element is added and the pane's controls are hidden
				// instead.
				if ( !this.AddPaneElement( rect, pane, oldElements ) )
					pane.HideControls();
			}
		}

		private bool AddPaneElement(Rectangle rect, DockAreaPane pane, UIElementsCollection oldElements)
		{
			if ( rect.Width <= 0 || rect.Height <= 0 || null == pane )
				return false;

			PaneUIElement paneElement = UIElement.ExtractExistingElement( oldElements, typeof(PaneUIElement), true ) as PaneUIElement;
			if ( null == paneElement )
				paneElement = new PaneUIElement( this );

			paneElement.SetPane( pane );
			paneElement.Rect = rect;
			this.ChildElements.Add( paneElement );

			return true;
		}

		private void AddSplitterElement(ref Rectangle rect, DockAreaPane pane, UIElementsCollection oldElements)
		{
			int splitterWidth = pane.Manager.SplitterBarWidth;
			// A splitter bar width of zero adds no splitter and leaves rect unchanged.
			if ( 0 == splitterWidth )
				return;

			bool verticalSplit = pane.DockedLocation == DockedLocation.DockedLeft ||
				pane.DockedLocation == DockedLocation.DockedRight;

			WindowDockingAreaSplitterUIElement splitter = UIElement.ExtractExistingElement( oldElements, typeof(WindowDockingAreaSplitterUIElement), true ) as WindowDockingAreaSplitterUIElement;
			// An old splitter with the wrong orientation is not reused, because orientation is
			// only set through the constructor.
			if ( null == splitter || splitter.IsVerticalSplitterBar != verticalSplit )
				splitter = new WindowDockingAreaSplitterUIElement( this, verticalSplit );

			Point location;
			Size size = new Size( splitterWidth, splitterWidth );

			// Example: DockedLeft, rect (0,0,200,300), width 4 gives a 4x300 splitter at (196,0)
			// and a pane rect of (0,0,196,300).
			switch ( pane.DockedLocation )
			{
				case DockedLocation.DockedBottom:
					location = rect.Location;
					size.Width = rect.Width;
					rect.Height -= splitterWidth;
					rect.Y += splitterWidth;
					break;
				case DockedLocation.DockedLeft:
					location = new Point( rect.Right - splitterWidth, rect.Y );
					size.Height = rect.Height;
					rect.Width -= splitterWidth;
					break;
				case DockedLocation.DockedRight:
					location = rect.Location;
					size.Height = rect.Height;
					rect.Width -= splitterWidth;
					rect.X += splitterWidth;
					break;
				// DockedTop and any other value put the bar along the bottom edge.
				case DockedLocation.DockedTop:
				default:
					location = new Point( rect.X, rect.Bottom - splitterWidth );
					size.Width = rect.Width;
					rect.Height -= splitterWidth;
					break;
			}

			splitter.Rect = new Rectangle( location, size );
			this.ChildElements.Add( splitter );
		}

		#endregion // Methods
	}
}
