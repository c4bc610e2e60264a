using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock
{
    /// <summary>
    /// A UI element for the splitter in a window docking area.
    /// </summary>
	public class WindowDockingAreaSplitterUIElement : PaneSplitterUIElementBase
	{
		/// <summary>
		/// Initializes a new <see cref="WindowDockingAreaSplitterUIElement"/>
		/// </summary>
		/// <param name="parent">The parent element (a <see cref="WindowDockingAreaUIElement"/>)</param>
		/// <param name="verticalSplit">True to create a vertical splitter (used to resize horizontally) or false to create a horizontal splitter (used to resize vertically)</param>
		public WindowDockingAreaSplitterUIElement(UIElement parent, bool verticalSplit) : base(parent, verticalSplit)
		{
		}

		#region Other Methods

        /// <summary>
        /// Gets the <see cref="WindowDockingArea"/> object associated with the element.
        /// </summary>
		private WindowDockingArea DockingAreaControl
		{
			get
			{
				return this.Control as WindowDockingArea;
			}
		}

        /// <summary>
        /// Gets the <see cref="DockAreaPane"/> associated with the element.
        /// </summary>
		private DockAreaPane Pane
		{
			get
			{
				WindowDockingArea dockingArea = this.DockingAreaControl;
				if ( null != dockingArea )
					return dockingArea.DockAreaPane;

				return null;
			}
		}

        /// <summary>
        /// Overriden. Returns the <see cref="Pane"/> to the caller to use in the base class's implementation of the methods.
        /// </summary>
		protected override DockablePaneBase[] Panes
		{
			get
			{
				return new DockablePaneBase[] { this.Pane };
			}
		}

        /// <summary>
        /// Overriden.
        /// </summary>
        /// <param name="point">The point at which the mouse button was pressed</param>
        /// <param name="range">An <see cref="UIElementAdjustmentRangeParams"/> object which describes the range of movement allowed for this element</param>
        /// <remarks>
        /// <para class="body">The units associated with the range specified in the <paramref name="range"/> parameter are in screen coordinates </para>
        /// </remarks>
		public override void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
		{
			// The base call runs first because it assigns the out parameter; the early returns
			// below then leave the base range in place when the element is disposed or has no
			// pane.
			base.GetAdjustmentRange( point, out range );

			if ( this.Disposed )
				return;

			DockAreaPane pane = this.Pane;
			if ( null == pane )
				return;

			Control control = this.Control;
			// The inner docked-controls bounds set the outer limit on a drag before the pane's
			// minimum and maximum sizes narrow it.
			Rectangle bounds = this.UltraDockManager.InnerDockedControlsBounds;

			Size minimumSize = pane.MinimumSizeResolved;
			Size maximumSize = pane.MaximumSizeResolved;

			if ( this.IsVerticalSplitterBar )
			{
				range.leftRightAdjustmentBar.Width = this.RectInsideBorders.Width;

				// Only Right and Left docks change the horizontal range; any other Dock value
				// keeps the base range for this splitter.
				if ( DockStyle.Right == control.Dock )
				{
					// With a right-docked area the bar sits on its left edge, so dragging left (a
					// negative delta) grows the pane.
					range.maxDeltaLeft = -bounds.Width;

					// if the max pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar to the left
					if ( maximumSize.Width > 0 )
					{
						// For example, a maximum width of 300 and a current width of 200 give
						// -100, so the bar can move at most 100 pixels left. A pane already at or
						// above its maximum gives 0 or more, and the left drag is blocked.
						int maxDeltaLeft = -( maximumSize.Width - pane.Size.Width );
						if ( maxDeltaLeft >= 0 )
							range.maxDeltaLeft = 0;
						else if ( maxDeltaLeft > range.maxDeltaLeft )
							range.maxDeltaLeft = maxDeltaLeft;
					}

					// if the min pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar to the right
					if ( minimumSize.Width > 0 )
					{
						// For example, a width of 200 and a minimum width of 50 let the bar move
						// 150 pixels right. A pane at or below its minimum gets 0.
						int maxDeltaRight = pane.Size.Width - minimumSize.Width;
						if ( maxDeltaRight <= 0 )
							range.maxDeltaRight = 0;
						else if ( maxDeltaRight < range.maxDeltaRight )
							range.maxDeltaRight = maxDeltaRight;
					}
				}
				else if ( DockStyle.Left == control.Dock )
				{
					// With a left-docked area the bar sits on its right edge, so dragging right (a
					// positive delta) grows the pane.
					range.maxDeltaRight = bounds.Width;

					// if the max pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar to the right
					if ( maximumSize.Width > 0 )
					{
						int maxDeltaRight = maximumSize.Width - pane.Size.Width;
						if ( maxDeltaRight <= 0 )
							range.maxDeltaRight = 0;
						else if ( maxDeltaRight < range.maxDeltaRight )
							range.maxDeltaRight = maxDeltaRight;
					}

        			// if the min pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar to the left
					if ( minimumSize.Width > 0 )
					{
						int maxDeltaLeft = -( pane.Size.Width - minimumSize.Width );
						if ( maxDeltaLeft >= 0 )
							range.maxDeltaLeft = 0;
						else if ( maxDeltaLeft > range.maxDeltaLeft )
							range.maxDeltaLeft = maxDeltaLeft;
					}
				}
			}
			else
			{
				range.upDownAdjustmentBar.Height = this.RectInsideBorders.Height;

				if ( DockStyle.Bottom == control.Dock )
				{
					// With a bottom-docked area the bar is on top, so dragging up (a negative
					// delta) grows the pane.
					range.maxDeltaUp = -bounds.Height;

					// if the max pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar up
					if ( maximumSize.Height > 0 )
					{
						// For example, a maximum height of 250 and a current height of 150 give
						// -100, which lets the bar move at most 100 pixels up.
						int maxDeltaUp = -( maximumSize.Height - pane.Size.Height );
						if ( maxDeltaUp >= 0 )
							range.maxDeltaUp = 0;
						else if ( maxDeltaUp > range.maxDeltaUp )
							range.maxDeltaUp = maxDeltaUp;
					}

					// if the min pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar down
					if ( minimumSize.Height > 0 )
					{
						int maxDeltaDown = pane.Size.Height - minimumSize.Height;
						if ( maxDeltaDown <= 0 )
							range.maxDeltaDown = 0;
						else if ( maxDeltaDown < range.maxDeltaDown )
							range.maxDeltaDown = maxDeltaDown;
					}
				}
				else if ( DockStyle.Top == control.Dock )
				{
					// With a top-docked area the bar is at the bottom, so dragging down grows the
					// pane.
					range.maxDeltaDown = bounds.Height;

					// if the max pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar down
					if ( maximumSize.Height > 0 )
					{
						int maxDeltaDown = maximumSize.Height - pane.Size.Height;
						if ( maxDeltaDown <= 0 )
							range.maxDeltaDown = 0;
						else if ( maxDeltaDown < range.maxDeltaDown )
							range.maxDeltaDown = maxDeltaDown;
					}

					// if the min pane size has been specified, then use that to calculate the max amount that it will
					// be possible to drag the bar up
					if ( minimumSize.Height > 0 )
					{
						int maxDeltaUp = -( pane.Size.Height - minimumSize.Height );
						if ( maxDeltaUp >= 0 )
							range.maxDeltaUp = 0;
						else if ( maxDeltaUp > range.maxDeltaUp )
							range.maxDeltaUp = maxDeltaUp;
					}
				}
			}
		}

        /// <summary>
        /// Overriden.
        /// </summary>
        /// <param name="delta">A <see cref="Point"/> which describes the distance the element has been moved by</param>
		public override void ApplyAdjustment(Point delta)
		{
			DockAreaPane pane = this.Pane;

			Control control = this.Control;
			if ( null == control )
				return;

			if ( null == pane.Manager )
				return;

			// make sure the docked control is allowed to resize itself
			Control container = this.Control.Parent;
			// The resize and the base adjustment both run while layout is suspended, so the
			// container lays out once, at the end.
			container.SuspendLayout();

			if ( this.IsVerticalSplitterBar )
			{
				// A right-docked area subtracts delta.X: a drag of -30 on a width of 200 gives
				// 230.
				if ( DockStyle.Right == control.Dock )
					control.Width = control.Width - delta.X;
				else if ( DockStyle.Left == control.Dock )
					control.Width = control.Width + delta.X;
			}
			else
			{
				// Any dock other than Bottom adds delta.Y, in the way a top-docked area does.
				if ( DockStyle.Bottom == control.Dock )
					control.Height = control.Height - delta.Y;
				else
					control.Height = control.Height + delta.Y;
			}
								
			base.ApplyAdjustment (delta);

			// Passing true performs the layout that was held back while the size changed.
			container.ResumeLayout( true );
		}

        /// <summary>
        /// Raises the <see cref="UltraDockManager.DoubleClickSplitterBar"/> event.
        /// </summary>
		protected override void OnDoubleClick(bool adjustableArea)
		{
			DockAreaPane pane = this.Pane;

			// The event is raised only when both the pane and its manager exist. The base handler
			// runs in every case.
			if ( pane != null && pane.Manager != null )
				pane.Manager.RaiseDockManagerEvent( DockManagerEventIds.DoubleClickSplitterBar, new PanesEventArgs( new DockablePaneBase[] { pane } ) );

			base.OnDoubleClick (adjustableArea);
		}
		#endregion // Other Methods
    }
}
