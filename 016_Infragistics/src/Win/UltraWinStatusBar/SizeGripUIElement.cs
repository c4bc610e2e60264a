namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Element that displays the size grip of a status bar.
	/// </summary>
	public class SizeGripUIElement : UIElement
	{
        /// <summary>
        /// Specifies the default width of the region identified as the size grip.
        /// </summary>
        public const int DefaultWidth = 16;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="parent">Reference to the parent UIElement.</param>
		public SizeGripUIElement( UIElement parent ) 
			: base( parent )
		{			
		}

		#region StatusBar
		
		/// <summary>
		/// Returns the <see cref="UltraStatusBar"/> that owns this element.
		/// </summary>
		/// <remarks>
		/// Returns null if the value of the <see cref="UIElement.Control"/> property is null or not a reference to an <see cref="UltraStatusBar"/> type instance.
		/// </remarks>
		public UltraStatusBar StatusBar
		{
			get
			{
				// This is null when the owning control is not an UltraStatusBar.
				return this.Control as UltraStatusBar;
			}
		}
		#endregion //StatusBar
		
		#region Cursor

		/// <summary>
		/// Returns the connected <see cref="UIElement.Control"/>'s Cursor if one is connected.
		/// </summary>
		/// <returns>Appropriate grip cursor if the grip is enabled, otherwise the Alias/Parent-resolved cursor.</returns>
		public override System.Windows.Forms.Cursor Cursor
		{
			get
			{
				// The diagonal resize cursor is shown only when a resize could actually start,
				// which is the same condition ResizeStatusBarContainer checks.
				if (this.StatusBar != null && this.StatusBar.IsFillingParentForm())
					return System.Windows.Forms.Cursors.SizeNWSE;

				return base.Cursor;
			}
		}

		#endregion //Cursor	

		#region DrawTheme
		/// <summary>
		/// Draws the themed element.
		/// </summary>
		/// <param name="drawParams"></param>
		/// <returns>False if unable to draw a themed background</returns>
		protected override bool DrawTheme(ref UIElementDrawParams drawParams)
		{
			// If the plain pane cannot be drawn themed, this returns false so the non-themed
			// drawing is used. The gripper's own result is ignored once the pane has drawn.
			if (!XPThemes.StatusBar.DrawStatusBarItem(ThemedStatusBar.StatusBarItem.Pane, ref drawParams, this.Rect, drawParams.InvalidRect))
				return false;

			XPThemes.StatusBar.DrawStatusBarItem(ThemedStatusBar.StatusBarItem.GripperPane, ref drawParams, this.Rect, drawParams.InvalidRect);

			return true;
		}

		#endregion //DrawTheme

		#region Custom Draw Methods

		/// <summary>
		/// Draws the foreground
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			// The grip is drawn from the back color, adjusted for alpha, because DrawSizeGrip
			// derives its light and dark lines from the color it is given.
			System.Drawing.Color color = drawParams.GetAlphaBlendColor(drawParams.AppearanceData.GetBackColor(this.Enabled));
			System.Windows.Forms.ControlPaint.DrawSizeGrip(drawParams.Graphics, color, this.Rect);
		}

		/// <summary>
		/// Draws the back color
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
		}

		#endregion //Custom Draw methods		
    
		#region OnMouseDown

		/// <summary>
		/// This returns true only when a resize was started and the call reported 0. Every early
		/// exit returns false, which lets OnMouseDown fall through to the base handling.
		/// </summary>
		private bool ResizeStatusBarContainer(System.Windows.Forms.MouseEventArgs e) 
		{
			// Only resize when the left mouse button is pushed.
			//
			if ((e.Button & System.Windows.Forms.MouseButtons.Left) != System.Windows.Forms.MouseButtons.Left)
				return false;

			// Make sure we're a statusbar and that the status bar fills its parent form.
			//
			UltraStatusBar statusBar = this.Control as UltraStatusBar;
			if (statusBar == null)
				return false;
			if (!statusBar.IsFillingParentForm())
				return false;
      
			// Notify the app of the impending sb resize, and respect requests to cancel.
			//
			System.ComponentModel.CancelEventArgs cancelArgs = new System.ComponentModel.CancelEventArgs();
			// BeforeDragSizeGrip is raised before any capture or cursor change, so a handler that
			// cancels leaves the mouse state untouched.
			statusBar.RaiseStatusBarEvent(StatusBarEventIds.BeforeDragSizeGrip, cancelArgs);

			if (cancelArgs.Cancel || cancelArgs.Cancel == true)
				return false;

			// Capture the parent, vs. us, because during the resize, the SB's 
			// parent will be resized, so we need to continue tracking the mouse 
			// vs. the position of the parent control.
			//
			System.Windows.Forms.Control control = this.Control.Parent;

			// Mouse capture is released from the status bar before the resize starts.
			this.Control.Capture = false;

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.SizeNWSE;

			// The parent control captured above is passed in, and a result of 0 is treated as
			// success.
			int result = SizeGripResize.StartResize(control);

			return (result == 0); // Was it successful?
		}

		/// <summary>
		/// Tests whether the mouse has gone down targeting a specific UI element
		/// </summary>
		/// <param name="e">Event parameters</param>
		/// <param name="adjustableArea">True of mouse location is in an area in which adjustments can be made</param>
		/// <param name="captureMouseForElement">Reference to UIElement for which we will capture the mouse</param>
		/// <returns>True if an object found and mouse captured</returns>
		protected override bool OnMouseDown(System.Windows.Forms.MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			// When a resize starts, the event is treated as handled and the base handling is
			// skipped.
			if (this.ResizeStatusBarContainer(e))
				return true;


			return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
		}
		#endregion //OnMouseDown		
	}
}
