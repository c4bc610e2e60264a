using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinStatusBar
{

	/// <summary>
	/// This UIElement is used to draw the splitter for the individual panels in the control.
	/// </summary>
	public class PanelSplitterUIElement : SplitterUIElement
	{
		/// <summary>
		/// A temporary variable that tracks the DeltaX while sizing is occurring.
		/// </summary>
		private int panelDeltaX = -1;

		/// <summary>
		/// Constructor for SplitterUIElement class.
		/// </summary>
		/// <param name="parent">An instance of UIElement which will be the new object's parent.</param>
		/// <param name="panel"></param>
		public PanelSplitterUIElement( UIElement parent, UltraStatusPanel panel ) : base( parent, true )
		{
			if ( panel == null )
			{
				throw new ArgumentNullException();
			}

			// The panel becomes the primary context, and the Panel property reads it back from
			// there.
			this.PrimaryContext = panel;
		}

		#region BorderStyle

		/// <summary>
		/// Specifies the appearance of the control's borders.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				// The splitter never draws a border of its own.
				return UIElementBorderStyle.None;
			}
		}

		#endregion	// BorderStyle

		#region Panel

		/// <summary>
		/// Returns the underlying UltraStatusPanel isntance.
		/// </summary>
		public UltraStatusPanel Panel
		{
			get
			{
				return this.PrimaryContext as UltraStatusPanel;
			}
		}

		#endregion	// Panel

		#region GetUltraStatusBar

		/// <summary>
		/// Returns the status bar.
		/// </summary>
		private UltraStatusBar UltraStatusBar
		{
			get
			{
				return this.Control as UltraStatusBar;
			}
		}

		#endregion	// GetUltraStatusBar

		#region DrawAdjustmentBarWhileSizing

		/// <summary>
		/// Callback notification to let the element know whether it needs to draw
		/// an adjustment bar while the user is dragging it to adjust the element's
		/// size.
		/// </summary>
		/// <returns></returns>
		protected override bool DrawAdjustmentBarWhileSizing
		{
			get
			{
				// Only Deferred shows a sizing bar; in the other styles the panel width changes
				// live while dragging.
				return ResizeStyle.Deferred == this.UltraStatusBar.ResizeStyle;
			}
		}

        #endregion // DrawAdjustmentBarWhileSizing

        #region Initialize

        /// <summary>
        /// Initializes the element with the specified panel.
        /// </summary>
		protected internal void Initialize(UltraStatusPanel panel)
		{
			if (panel == null)
			{
				throw new ArgumentNullException();
			}

			this.PrimaryContext = panel;
		}
        #endregion

        #region GetAdjustmentRange

        /// <summary>
        /// Callback notifcation to let an element describe its adjustment range.
        /// </summary>
        /// <param name="point">Point to use in calculating the range.</param>
        /// <param name="range">Structure for storing the range values.</param>
		/// <remarks>
		/// <p class="body">Before calling this method, the <see cref="UIElement.Adjustable"/> property will be checked to make sure
		/// the element is adjustable. If the element doesn't support any adjustment at all, then that property should return false.</p>
		/// </remarks>
        public override void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
        {	
            base.GetAdjustmentRange(point, out range);

            // The drag bar is as wide as the gap between panels, so it covers the splitter area.
            range.leftRightAdjustmentBar.Width = this.UltraStatusBar.InterPanelSpacing;

            PanelUIElement panelElement = this.ControlElement.GetDescendant( 
                typeof( PanelUIElement ), this.Panel ) as PanelUIElement;
            // If the panel's element cannot be found, the base range stays unchanged.
            if ( null == panelElement )
                return;

            // The panel can shrink only to MinWidth. For example, a 150-pixel panel with MinWidth
            // 40 gives maxDeltaLeft -110.
            range.maxDeltaLeft = -( panelElement.Rect.Width - this.Panel.MinWidth );
        }

        #endregion // GetAdjustmentRange

        #region ApplyAdjustment

        /// <summary>
        /// Callback notifcation to let an element do whatever it needs to do when a resizing
		/// or repositioning has been done.
        /// </summary>
        /// <param name="delta">Delta caused by the adjustment.</param>
		/// <remarks>
		/// <p class="body">Before calling this method, the <see cref="UIElement.Adjustable"/> property will be checked to make sure
		/// the element is adjustable. If the element doesn't support any adjustment at all, then that property should return false.</p>
		/// </remarks>
        public override void ApplyAdjustment(Point delta)
        {
            UltraStatusBar sb = this.UltraStatusBar;
            UltraStatusPanel panel = this.Panel;

            if ( null == sb || null == panel )
                return;

            // In Immediate mode OnNewDeltaX has already resized the panel during the drag, so the
            // final delta is not added again.
            if ( ResizeStyle.Immediate != sb.ResizeStyle )
                panel.Width = panel.Width + delta.X;

            PanelEventArgs e = new PanelEventArgs( panel );
            // AfterDragResize is raised in every resize style, including Immediate.
            sb.RaiseStatusBarEvent( StatusBarEventIds.AfterDragResize, e );

            // In Immediate mode the base adjustment is skipped as well, so nothing is applied
            // twice.
            if ( ResizeStyle.Immediate == sb.ResizeStyle )
                return;

            base.ApplyAdjustment(delta);
        }

        #endregion // ApplyAdjustment

        #region GetAdjustableCursor

        /// <summary>
        /// Returns cursor to be used when mouse cursor is over the adjustable/resizable area of the element.
        /// </summary>
        /// <param name="point">Current mouse position.</param>
        /// <returns>Returns the cursor to be used when mouse cursor is over the adjustable/resizable area of the element.</returns>
		/// <remarks>
		/// <p class="body">Before calling this method, the <see cref="UIElement.Adjustable"/> property will be checked to make sure
		/// the element is adjustable. If the element doesn't support any adjustment at all, then that property should return false.</p>
		/// </remarks>
        public override System.Windows.Forms.Cursor GetAdjustableCursor(System.Drawing.Point point)
        {
            return Cursors.VSplit;
        }

        #endregion // GetAdjustableCursor

		#region OnNewDeltaX

		/// <summary>
		/// Notification that gives an element an opportunity to perform some
		/// action when a new delta value has been computed.
		/// </summary>
		/// <param name="newDeltaX">New x delta.</param>
		protected override void OnNewDeltaX(int newDeltaX)
		{
            base.OnNewDeltaX(newDeltaX);

            // In Deferred mode the width is applied once in ApplyAdjustment, so nothing changes
            // here during the drag.
            if ( ResizeStyle.Deferred == this.UltraStatusBar.ResizeStyle )
                return;

            // if not deferred don't do anything unless the deltaX has changed
            //
            if ( newDeltaX == this.panelDeltaX )
                return;

            // adjust the panel's width by the change in the delta
            //
            if ( -1 == this.panelDeltaX )
                this.Panel.Width = this.Panel.Width + newDeltaX;
            else
                this.Panel.Width = this.Panel.Width + newDeltaX - (int)this.panelDeltaX;

            // Stores the total so far for the next call; the drag start puts it back to -1.
            this.panelDeltaX = newDeltaX;

            // Dirty the parent's child elements so that the elements get
            // repositioned and the last element gets a chance to adjust.
            //
            this.Parent.DirtyChildElements();
            // Repaints at once so the panel tracks the mouse during the drag.
            this.Control.Update();
		}

		#endregion	// OnNewDeltaX

		#region OnElementAdjustmentStart

		/// <summary>
		/// Callback notification to let the element know that the element has been
		/// entered for adjustment either interactively or through a call to the
		/// ApplyAdjustment( point delta ) method.
		/// </summary>
		/// <param name="isUpDownAdjustment">Specifies whether this is an up-down adjustment (top-bottom resizing) or otherwise it's step resizing in relation to datarow indentation </param>
		/// <param name="initialUpDownAdjustmentPointInBottomBorder">Specifies whether up down adjustment is being initiated from bottom border as opposed to the inside border of the element.</param>
		/// <param name="isLeftRightAdjustment">Specifies whether this is a left-right adjustment (left right resizing or column repositioning).</param>
		/// <param name="initialLeftRightAdjustmentPointInRightBorder">Specifies whether left right adjustment is being initiated from right border of the element as opposed to the inside border of the element.</param>
		/// <remarks>
		/// <p class="body">This method for InputManger to call it. In addition, if the AdjustmentList has adjustments,
		/// ApplyAdjustment seems for the first item in the list will call this method.</p>
		/// <p class="body">When this method is invoked, the <i>adjustableUIElement</i> field will be already set.</p>
		/// </remarks>
		protected override void OnElementAdjustmentStart( bool isUpDownAdjustment, bool initialUpDownAdjustmentPointInBottomBorder,
			bool isLeftRightAdjustment, bool initialLeftRightAdjustmentPointInRightBorder)
		{
			// reset the tracked delta when the user starts to adjust.
			//
			this.panelDeltaX = -1;

            base.OnElementAdjustmentStart(isUpDownAdjustment, initialUpDownAdjustmentPointInBottomBorder, 
                isLeftRightAdjustment, initialLeftRightAdjustmentPointInRightBorder);
		}
		#endregion	// OnElementAdjustmentStart

        #region InitAppearance

        /// <summary>
        /// Initializes the _resolutionOrder of the elements associated with the appearance object of this element.
        /// </summary>
        /// <param name="appearance">The AppearanceData to fill with the resolved appearance.</param>
        /// <param name="requestedProps">The properties on which to get resolved values.</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
        }
        #endregion //InitAppearance

        #region DrawTheme

        /// <summary>
        /// Draws the themed part of the ui element if themes are being used.
        /// </summary>
        /// <param name="drawParams">An instance of <see cref="UIElementDrawParams"/>.</param>
        /// <returns>True if the element was drawn using themes as opposed to traditional drawing.</returns>
        protected override bool DrawTheme(ref UIElementDrawParams drawParams)
        {
            // Reports the element as theme-drawn without drawing anything, so no classic drawing
            // is done for the splitter.
            return true;
        }
        #endregion //DrawTheme

        #region OnDoubleClick


        /// <summary>
        /// Called when an element is double clicked.
        /// </summary>
        /// <param name="adjustableArea">
        /// Set to true if the reason why this method was invoked is
        /// because a mouse double click occurred in the element's border area. Set to false
        /// if this method was invoked for other reasons. Note, the method will be called anytime
		/// a mouse double click occurs inside an element. If the double click occures in the
		/// element's border then it will be called twice - once for the area inside the element
		/// and then once for actually border within the element.
        /// </param>
        protected override void OnDoubleClick(bool adjustableArea)
        {
            // Only a double-click on the adjustable border of a resizable splitter auto-sizes the
            // panel.
            if ( adjustableArea && 
                 this.Adjustable )
            {
                // Need to check the UltraStatusBar for null just in case.
                //
                UltraStatusBar sBar = this.UltraStatusBar;
                UltraStatusPanel panel = this.Panel;

                if (null != sBar && null != panel)
                {
					CancelablePanelEventArgs e = new CancelablePanelEventArgs( panel );
					// A handler can cancel the auto-size; then the width stays as it is and
					// AfterAutoSizePanel is not raised.
					sBar.RaiseStatusBarEvent( StatusBarEventIds.BeforeAutoSizePanel, e );
					if ( ! e.Cancel )
					{
						panel.Width = panel.AutoSizeWidth;
						sBar.RaiseStatusBarEvent( StatusBarEventIds.AfterAutoSizePanel, new PanelEventArgs( panel ) );
					}
				}
            }

            base.OnDoubleClick(adjustableArea);
        }

        #endregion // OnDoubleClick

        #region DrawBackColor

        /// <summary>
        /// Draws the backcolor of the element.
        /// </summary>
        /// <param name="drawParams">Draw parameters</param>
        protected override void DrawBackColor(ref UIElementDrawParams drawParams)
        {
        }

        #endregion // DrawBackColor

        #region CanStartAdjustment

        /// <summary>
        /// Returns true if the user can interactively perform resizing. We
        /// overrode this to allow for ability to cancel the resizing through the BeforeDragResize event. This method gets called 
        /// only if dragging started on the element. So delegate the drag resize request to the status bar.
        /// </summary>
        /// <returns>Returns true if the panel can be resized.</returns>
        protected override bool CanStartAdjustment(MouseEventArgs e)
        {
            UltraStatusBar statusBar = this.UltraStatusBar;
            UltraStatusPanel panel = this.Panel;

            if (null == statusBar || null == panel)
                return false;

            // Each drag start raises BeforeDragResize so a handler can cancel the drag.
            CancelablePanelEventArgs cancelEvent = new CancelablePanelEventArgs(panel);
            statusBar.RaiseStatusBarEvent(StatusBarEventIds.BeforeDragResize, cancelEvent);

            return !cancelEvent.Cancel;
        }
        #endregion

    }
}
