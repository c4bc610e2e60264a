#region Using directives

using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using Infragistics.Shared;
using Infragistics.Win;


#endregion Using directives

namespace Infragistics.Win.UltraWinStatusBar
{
	#region PanelUIElement

	/// <summary>
	/// Element used to draw the status bar panel.
	/// </summary>
	public class PanelUIElement : AdjustableUIElement
	{
        /// <summary>
        /// -1 means no delta has been applied in the current drag; OnElementAdjustmentStart resets
        /// it.
        /// </summary>
        private int panelDeltaX = -1;

        /// <summary>
		/// Used to draw the panels text and/or image.
		/// </summary>
        ImageAndTextUIElement imageAndTextElement = null;

        /// <summary>
        /// The mouse event arguments of the last mouse down on this element.
        /// </summary>
        private System.Windows.Forms.MouseEventArgs panelClickEventArgs = null;

        #region Constructor

        /// <summary>
        /// Constructor for SplitterUIElement class.
        /// </summary>
        /// <param name="parent">An instance of UIElement which will be the new object's parent.</param>
        /// <param name="panel"></param>
        public PanelUIElement( UIElement parent, UltraStatusPanel panel )
            : base( parent, true, false )
        {
            if ( panel == null )
            {
                throw new ArgumentNullException();
            }

            this.PrimaryContext = panel;
        }

        #endregion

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

        #endregion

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
        #endregion

		#region BorderStyle

		/// <summary>
		/// Specifies the appearance of the control's borders.
		/// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            get
            {
                // Assumes a panel context is present; the border comes from the panel's resolved
                // border style.
                return this.Panel.BorderStyleResolved;
            }
        }

		#endregion	// BorderStyle

		#region ImageAndTextElement

        /// <summary>
        /// Used to draw the panels text and/or image.
        /// </summary>
        private ImageAndTextUIElement ImageAndTextElement
        {
            get
            {
                // Made again if missing or disposed; otherwise the cached element is reused and
                // its provider refreshed.
                if (this.imageAndTextElement == null ||
                    this.imageAndTextElement.Disposed)
                    this.imageAndTextElement = new ImageAndTextUIElement(this.UltraStatusBar, this);
                else
                    this.imageAndTextElement.InitProvider(this.UltraStatusBar);

                return this.imageAndTextElement;
            }
        }
		#endregion	// ImageAndTextElement

		#region WantsMouseHoverNotification

		/// <summary>
		/// Returns true to indicate this element supports mouse hover.
		/// </summary>
		protected override bool WantsMouseHoverNotification
		{
			get
			{
				return true;
			}
		}
        #endregion // WantsMouseHoverNotification

        #region ClipChildren

        /// <summary>
        /// Returns true if child elements need to be clipped to the element's rectangle.
        /// </summary>
        protected override bool ClipChildren
        {
            get
            {
                return true;
            }
        }
        #endregion

		#region Enabled

		/// <summary>
		/// Returns a boolean indicating whether the element is enabled.
		/// </summary>
		public override bool Enabled
		{
			get
			{
				UltraStatusPanel panel = this.Panel;
				// A disabled panel turns the element off; a disposed panel falls back to the base
				// value.
				if ( null != panel && ! panel.Disposed && ! panel.Enabled )
					return false;

				return base.Enabled;
			}
		}
		#endregion // Enabled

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
		#endregion	// Initialize

		#region DrawTheme

		/// <summary>
		/// Draws the themed part of the ui element if themes are being used.
		/// </summary>
		/// <param name="drawParams">An instance of <see cref="UIElementDrawParams"/>.</param>
		/// <returns>True if the element was drawn using themes as opposed to traditional drawing.</returns>
		protected override bool DrawTheme(ref UIElementDrawParams drawParams)
		{
			return XPThemes.StatusBar.DrawStatusBarItem( 
					Infragistics.Win.ThemedStatusBar.StatusBarItem.Border,
					ref drawParams, 
					this.Rect, 
					drawParams.InvalidRect );
		}
		#endregion //DrawTheme

		#region InitAppearance

        /// <summary>
        /// Initializes the AppearanceData with the resolved values.
        /// </summary>
		/// <param name="appearance">The AppearanceData to fill with the resolved appearance.</param>
		/// <param name="requestedProps">The properties on which to get resolved values.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			if ( null == this.Panel )
				return;

			this.Panel.ResolveAppearance(ref appearance, ref requestedProps);
		}
		#endregion //InitAppearance

        #region PositionChildElements

        /// <summary>
        /// Positions all the child elements based on the child rects
        /// specified at the time this method was called.
        /// </summary>		
        protected override void PositionChildElements()
        {
            Rectangle rect = this.RectInsideBorders;
			UltraStatusPanel panel = this.Panel;

			// Nothing is positioned for a missing or disposed panel, and the current children are
			// kept.
			if ( panel == null || panel.Disposed )
				return;

			// adjust the rectangle to take into account the control's padding
			if ( panel != null )
				rect.Inflate( -panel.Padding.Width, -panel.Padding.Height);

            // The old children are detached so the button, progress and MDI cases can take
            // existing elements out and reuse them; anything not reused is dropped.
            UIElementsCollection childElements = this.childElementsCollection;
            this.childElementsCollection = null;

			switch (panel.Style)
			{
				case PanelStyle.CursorPosition:
				case PanelStyle.CharacterPosition:
				case PanelStyle.AutoStatusText:
				case PanelStyle.Date:
				case PanelStyle.Text:
				case PanelStyle.KeyState:
				case PanelStyle.Time:
				{
					// configure the element's to draw text and/or an image
					this.ImageAndTextElement.Rect = rect;

					// This property getter also creates the element on first use, so the direct
					// field reads below see a non-null value.
					this.ImageAndTextElement.ImageElement.ColorMaps = this.UltraStatusBar.GetImageColorMap( panel );

                    if ( PanelStyle.CharacterPosition == panel.Style || 
						PanelStyle.CursorPosition == panel.Style )
                    {
						// Leave some padding at the begining of the text.
						//
                        this.imageAndTextElement.TextElement.FirstTabOffset = 20;

                        // Set the tab stops so that when the panel displays the line and
                        // column, the column value is not wrapped to the second line.
						this.imageAndTextElement.TextElement.TabStops = PanelUIElement.tabStops;
					}
                    else
                        this.imageAndTextElement.TextElement.FirstTabOffset = -1;

					// add ourselves to the child collection
					this.ChildElements.Add(this.ImageAndTextElement);
				}
				break;

				case PanelStyle.ControlContainer:
				{
					// size the control to the rect of this element
					if ( null != panel.Control )
						panel.Control.Bounds = rect;
				}
				break;

				case PanelStyle.Button:
				{
					// create a pushbutton element and size it to the rect (if
					// one wasn't in our previous child elements)
					//
					PanelButtonUIElement buttonItem = UIElement.ExtractExistingElement( childElements, typeof( PanelButtonUIElement ), true ) as PanelButtonUIElement;

					if ( null == buttonItem )
						buttonItem = new PanelButtonUIElement( this.UltraStatusBar, this );

					// set up colormap properties
					buttonItem.ImageAndTextElement.ImageElement.ColorMaps = this.UltraStatusBar.GetImageColorMap( panel );

					buttonItem.ButtonType = UIElementButtonType.PushButton;
					buttonItem.Style = this.UltraStatusBar.ButtonStyleResolved;
					buttonItem.UseDefaultAppearance = false;
					buttonItem.Rect = rect;

					this.ChildElements.Add( buttonItem );
				}
				break;

				case PanelStyle.Progress:
				{
					Infragistics.Win.UltraWinProgressBar.ProgressBarUIElement progressBar = UIElement.ExtractExistingElement( childElements, typeof( Infragistics.Win.UltraWinProgressBar.ProgressBarUIElement ), true ) as Infragistics.Win.UltraWinProgressBar.ProgressBarUIElement;

					if ( null == progressBar )
						progressBar = new Infragistics.Win.UltraWinProgressBar.ProgressBarUIElement( this, (Infragistics.Win.UltraWinProgressBar.IProgressBarInfo)panel.ProgressBarInfo );
					else
						progressBar.Initialize( (Infragistics.Win.UltraWinProgressBar.IProgressBarInfo)panel.ProgressBarInfo );

					progressBar.Rect = rect;

					this.ChildElements.Add( progressBar );
				}
				break;

				case PanelStyle.StateButton:
				{
					// create a pushbutton element and size it to the rect (if
					// one wasn't in our previous child elements)
					//
					PanelButtonUIElement buttonItem = UIElement.ExtractExistingElement( childElements, typeof( PanelButtonUIElement ), true ) as PanelButtonUIElement;

					if ( null == buttonItem )
						buttonItem = new PanelButtonUIElement( this.UltraStatusBar, this );

					// set up colormap properties
					buttonItem.ImageAndTextElement.ImageElement.ColorMaps = this.UltraStatusBar.GetImageColorMap( panel );

					buttonItem.ButtonType = UIElementButtonType.CheckButton;
					buttonItem.Style = this.UltraStatusBar.ButtonStyleResolved;
					buttonItem.UseDefaultAppearance = false;
					// The check state is copied from the panel on every layout; OnCheckStateChange
					// copies user toggles back.
					buttonItem.InitializeCheckState( panel.Checked );
					buttonItem.Rect = rect;

					this.ChildElements.Add(buttonItem);
				}
				break;

				case PanelStyle.Marquee:
				{
					// While the scrolling text is outside the visible range, no text element is
					// added, so the panel shows empty.
					if ( panel.MarqueeInfo.IsItemVisible )
					{
						this.ImageAndTextElement.ImageElement.ColorMaps = this.UltraStatusBar.GetImageColorMap( panel );

						this.ImageAndTextElement.Rect = panel.MarqueeInfo.GetItemRect( rect ); 

						this.ChildElements.Add(this.ImageAndTextElement);
					}
				}
				break;

				case PanelStyle.MDIList:
				{
					this.AddMDIListChildElements( childElements, rect );
				}
				break;
			}
		}
		#endregion //PositionChildElements

		#region AddMDIListChildElements

        /// <summary>
		/// Calculates and positions the list of child windows.
        /// </summary>
		/// <param name="childElements">Collection of child elements</param>
		/// <param name="rect">Available rectangle</param>
		private void AddMDIListChildElements( UIElementsCollection childElements , Rectangle rect )
		{
			// With no width left no MDI buttons are made, which also keeps the width split below
			// from dividing a zero width.
			if (rect.Width <= 0)
				return;

			System.Windows.Forms.Form parent = null;
				
			UltraStatusPanel panel = this.Panel;

			// A Form set as the panel's control is taken as the MDI parent; otherwise the status
			// bar's own form is used.
			if (panel != null && panel.Control is System.Windows.Forms.Form)
				parent = panel.Control as System.Windows.Forms.Form;
			else
				parent = this.UltraStatusBar.ParentForm;

			if ( parent == null || !parent.IsMdiContainer )
				return;

			
			System.Windows.Forms.Form [] children = parent.MdiChildren;

			if ( children == null || children.Length < 1)
				return;

			// figure out how many sub windows are visible.
			int numberOfWindowsVisible = 0;

			foreach (System.Windows.Forms.Form child in children)
				if (child.Visible)
					numberOfWindowsVisible++;

			// return if none are visible
			if ( numberOfWindowsVisible < 1 )
				return;

			// figure out how wide each sub window needs to be. Note:
			// we have a maximum width for each sub window of 100 pixels
			int standardChildWidth = rect.Width / numberOfWindowsVisible;

			// divide the remaining pixels among the windows - this is neccessary
			// to take up the pixels that could not be evenly distributed
			// based on the number of visible windows
			int extraWidthPixelsForLastChild = 
				( standardChildWidth == 0) ? 
				rect.Width : rect.Width - (standardChildWidth * numberOfWindowsVisible);

			// At most 100 pixels per button; once the limit applies, no extra pixels are spread,
			// and the rest of the panel stays empty.
			if (standardChildWidth > 100)
			{
				standardChildWidth = 100;
				extraWidthPixelsForLastChild = 0;
			}
			
			// Now actually start to create the ui elements for each child
			//
            System.Windows.Forms.Form activeWindow = parent.ActiveMdiChild;
			UltraStatusBar statusBar = this.UltraStatusBar;
            MDIButtonUIElement mdiButtonElement;
			foreach (System.Windows.Forms.Form child in children)
			{
				if (!child.Visible)
					continue;

				// MDI button elements are reused one by one in the order of the visible children.
				mdiButtonElement = UIElement.ExtractExistingElement( childElements, typeof( MDIButtonUIElement ), true ) as MDIButtonUIElement;

				if ( null == mdiButtonElement )
					mdiButtonElement = new MDIButtonUIElement( activeWindow == child, statusBar, this );
				else
					mdiButtonElement.InitializeCheckState( activeWindow == child );

				mdiButtonElement.Form = child;
				mdiButtonElement.ImageAndTextElement.TextElement.TrackCharactersRendered = true;

				// The leftover pixels go to the first buttons, one each. For example, with 2
				// extra, widths come out 102, 102, 101.
				if (extraWidthPixelsForLastChild > 0)
				{
					mdiButtonElement.Rect = new Rectangle(rect.Left, rect.Top, standardChildWidth + 1, rect.Height);
					extraWidthPixelsForLastChild--;
					rect.X += standardChildWidth + 1;
					rect.Width -= (standardChildWidth + 1);
				}
				else
				{
					mdiButtonElement.Rect = new Rectangle(rect.Left, rect.Top, standardChildWidth, rect.Height);
					rect.X += standardChildWidth;
					rect.Width -= (standardChildWidth);
				}
				
				this.ChildElements.Add(mdiButtonElement);

				// if there is no more room then don't create any more children
				//
				if (rect.Width <= 0)
					break;
			}
		}
		#endregion	// AddMDIListChildElements


		#region OnMouseHover

		/// <summary>
		/// Displays tooltips as appropriate for the panel based on its current state.
		/// </summary>
		protected override void OnMouseHover()
		{
			base.OnMouseHover();

			// Shows the tooltip after the base hover handling.
			this.UltraStatusBar.DisplayPanelToolTip( this.Panel );
		}
		#endregion // OnMouseHover

        #region OnMouseLeave

        /// <summary>
        /// Notification for mouse leaving our inside area.
        /// </summary>
        protected override void OnMouseLeave()
        {
			this.UltraStatusBar.HidePanelToolTip();

            base.OnMouseLeave();
        }
        #endregion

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
			UltraStatusBar sbar = this.UltraStatusBar;
			UltraStatusPanel panel = this.Panel;

			if ( null == sbar || null == panel )
				return;

			// If this is a double click in the adjustable area on this element,
			// then auto-size the panel's width - it's just some nice UI behavior.
			//
			if ( adjustableArea && this.Adjustable )
			{
				// A double-click on the border can be cancelled by a handler before the auto-size.
				CancelablePanelEventArgs e = new CancelablePanelEventArgs( panel );
				sbar.RaiseStatusBarEvent( StatusBarEventIds.BeforeAutoSizePanel, e );
				if ( ! e.Cancel )
				{
					panel.Width = panel.AutoSizeWidth;
					// Fire the after autosizepanel event.
					//
					sbar.RaiseStatusBarEvent( StatusBarEventIds.AfterAutoSizePanel, new PanelEventArgs( panel ) );
				}
			}
			else
				panel.ShowCaretPositionDialog();

			// notify the user the actual doubleclick
			//
			if ( null != this.panelClickEventArgs )
				sbar.RaiseStatusBarEvent( StatusBarEventIds.PanelDoubleClick, 
						new PanelClickEventArgs(
								panel,
								this.panelClickEventArgs.Button, 
								this.panelClickEventArgs.Clicks,
								this.panelClickEventArgs.X, 
								this.panelClickEventArgs.Y ) );
        }
        #endregion // OnDoubleClick

		#region CanStartAdjustment

		/// <summary>
		/// Returns true if the user can interactively perform resizing. We
		/// overrode this to allow for ability to cancel the resizing through the BeforeDragResize event. We
		/// are delegateing the drag resize request to the status bar itself.
		/// </summary>
		/// <returns>Returns true if the panel can be resized.</returns>
		protected override bool CanStartAdjustment(System.Windows.Forms.MouseEventArgs e)
		{
			UltraStatusBar statusBar = this.UltraStatusBar;
			UltraStatusPanel panel = this.Panel;

			if ( null == statusBar || null == panel )
				return false;

			CancelablePanelEventArgs cancelEvent = new CancelablePanelEventArgs( panel );
			statusBar.RaiseStatusBarEvent( StatusBarEventIds.BeforeDragResize, cancelEvent );

			return ! cancelEvent.Cancel;
		}
		#endregion

        #region Adjustable

        /// <summary>
		/// Returns a boolean indicating whether the element can be adjusted.
		/// </summary>
        public override bool Adjustable
        {
            // ResizeStyle.None turns off resizing for every panel, whatever its SizingMode.
            get 
            {
				// If the sizing style is None then the panels cannot be resized,
				// therefore return false.
				//
				if ( this.UltraStatusBar.ResizeStyle == ResizeStyle.None )
					return false;

				UltraStatusPanel panel = this.Panel;

				if ( null == panel )
					return false;

				return this.Panel.SizingMode == PanelSizingMode.Adjustable;
            }
        }
        #endregion // Adjustable

        #region GetAdjustmentRange

        /// <summary>
        /// Callback notifcation to let an element describe its adjustment range.
        /// </summary>
        /// <param name="point">Point to use in calculating the range.</param>
        /// <param name="range">Structure for storing the range values.</param>
        public override void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
        {
            base.GetAdjustmentRange(point, out range);

            range.leftRightAdjustmentBar.Width = this.UltraStatusBar.InterPanelSpacing;

            // The panel can shrink only to MinWidth. For example, a 120-pixel element with
            // MinWidth 30 gives maxDeltaLeft -90.
            range.maxDeltaLeft = -(this.Rect.Width - this.Panel.MinWidth);
            // The right limit is cut by the bar width so the bar stays inside the allowed area.
            range.maxDeltaRight = range.maxDeltaRight - range.leftRightAdjustmentBar.Width;
        }
        #endregion // GetAdjustmentRange

        #region ApplyAdjustment

        /// <summary>
        /// Callback notifcation to let an element do whatever it needs to do when a resizing
        /// or repositioning has been done.
        /// </summary>
        /// <param name="delta">Delta caused by the adjustment.</param>
        public override void ApplyAdjustment(Point delta)
        {
            UltraStatusBar sb = this.UltraStatusBar;
            UltraStatusPanel panel = this.Panel;

            if ( null == sb || null == panel )
                return;

            // In Immediate mode the width was already applied during the drag, so the final delta
            // is not added again.
            if ( ResizeStyle.Immediate != sb.ResizeStyle )
                panel.Width = panel.Width + delta.X;

            PanelEventArgs e = new PanelEventArgs( panel );
            sb.RaiseStatusBarEvent( StatusBarEventIds.AfterDragResize, e );

            // AfterDragResize is raised in every style, but Immediate skips the base adjustment.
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
        public override System.Windows.Forms.Cursor GetAdjustableCursor(System.Drawing.Point point)
        {
            return System.Windows.Forms.Cursors.VSplit;
        }
        #endregion // GetAdjustableCursor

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
                return ResizeStyle.Deferred == this.UltraStatusBar.ResizeStyle;
            }
        }
        #endregion // DrawAdjustmentBarWhileSizing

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
        #endregion // OnElementAdjustmentStart

        #region OnNewDeltaX

        /// <summary>
        /// Notification that gives an element an opportunity to perform some
        /// action when a new delta value has been computed.
        /// </summary>
        /// <param name="newDeltaX">New x delta.</param>
        protected override void OnNewDeltaX(int newDeltaX)
        {
            base.OnNewDeltaX(newDeltaX);

            if ( ResizeStyle.Deferred == this.UltraStatusBar.ResizeStyle )
                return;

            // if not deferred don't do anything unless the deltaX has changed
            if ( newDeltaX == this.panelDeltaX )
                return;

            // The delta is measured from the start of the drag, so only the change since the last
            // call is added. For example, 5 then 12 adds 5 and then 7.
            if ( -1 == this.panelDeltaX )
                this.Panel.Width = this.Panel.Width + newDeltaX;
            else
                this.Panel.Width = this.Panel.Width + newDeltaX - (int)this.panelDeltaX;

            this.panelDeltaX = newDeltaX;

			// Dirty the parent's child elements so that the elements get
            // repositioned and the last element gets a chance to adjust.
            //
            this.Parent.DirtyChildElements();
            // Repaints at once so the panel tracks the mouse during the drag.
            this.Control.Update();
        }
        #endregion // OnNewDeltaX

		#region OnMouseDown

		/// <summary>
		/// Standard override for handling mouse down messages on this element.
		/// </summary>
		/// <param name="e">Event Arguments</param>
		/// <param name="adjustableArea">True if the mouse down happened in this element's border (areas when resizing can normally be performed).</param>
		/// <param name="captureMouseForElement">This argument indicates which element will capture the mouse. Can be passed by reference.</param>
		/// <returns>Returns true if the element processed the mouse event and false otherwise.</returns>
		protected override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea,
			ref UIElement captureMouseForElement)
		{
			// Store the mouse event args.
			//
			this.panelClickEventArgs = e;

			bool ret = base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);

			return ret;
		}
		#endregion	// OnMouseDown

		#region OnClick

		/// <summary>
		/// Standard override for handling mouse clicks on this element.
		/// </summary>
		protected override void OnClick()
		{
			UltraStatusBar sbar = this.UltraStatusBar;

			// PanelClick is raised only after a mouse down was recorded on this element.
			if ( null != sbar && null != this.panelClickEventArgs )
				sbar.RaiseStatusBarEvent( StatusBarEventIds.PanelClick, 
					new PanelClickEventArgs(
							this.Panel,
							this.panelClickEventArgs.Button, 
							this.panelClickEventArgs.Clicks,
							this.panelClickEventArgs.X, 
							this.panelClickEventArgs.Y ) );

			base.OnClick();
		}
		#endregion

        /// <summary>
        /// Three equal 20-pixel stops, shared by every instance, keep line and column text on one
        /// row.
        /// </summary>
        private static readonly float[] tabStops = new float[] { 20.0f, 20.0f, 20.0f };

	}
	#endregion
}
