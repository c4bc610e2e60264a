/*
 * Hosts a bar client inside a Windows Forms control that a frame lays out, paints and docks, and
 * adds hover tooltips and drag-to-resize of the docked edge. BarHost keeps its layout and paint
 * data in a BarState and forwards most queries and events to its IBarClient. Mouse input goes
 * first to the frame's ambient handler, then to the client's mouse interface, then to the host's
 * own edge-resize test. While a resize drag runs, a SplitDragHandler replaces the client's mouse
 * handler and the Legend bit of State.InternalFlags marks the drag; MousePostProcessing restores
 * both. ToolTipManager restarts a one-shot timer on mouse moves and asks the host for tip text on
 * each tick, using ControlTimer or ThreadTimer depending on a runtime version test.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Security;
using SysaVo.ChartFX.Base;


namespace SysaVo.ChartFX
{
	#region Bar Control
	/// <summary>
	/// A control that plays both sides of the bar contract. As IBar/IBarImpl it is laid out and
	/// painted by an IFrame. As IBarClient it stands in front of the real Client, intercepting some
	/// calls and forwarding the rest. Most members dereference Client, so a client must be set
	/// first, either by the IBarClient constructor or by loading through Serialize.
	/// </summary>
	internal sealed class BarHost : Control,
		IHoverTip,
		IBarImpl,
		IBar,
		IBarClient,
		IPersistable,
		IHitTest,
		IDisplayInfo,
		IRequiresDisplayInfo
	{
		/***********************************************************************/
		/*                             Constructor                             */
		/***********************************************************************/
		#region Constructor
		public BarHost() : base()
		{
			// Created before State because ToolTipManager casts its owner to IHoverTip, which this
			// control implements.
			ToolTips	= new ToolTipManager(this);

			State = new BarState();
			State.Init();
			// Double buffering with all painting in WM_PAINT and user paint lets OnPaint draw the
			// whole bar in one pass while OnPaintBackground stays empty; ResizeRedraw repaints on
			// every size change.
			SetStyle(ControlStyles.DoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
			// Not selectable, so clicks do not move focus here; SplitDragHandler calls Focus
			// explicitly when a drag starts.
			SetStyle(ControlStyles.Selectable, false);
		}

		/// <summary>
		/// Wires the client at once; the parameterless form leaves Client null until Serialize
		/// supplies one while loading.
		/// </summary>
		public BarHost(IBarClient client) : this()
		{
			ConfigureBarClient(client);
		}
		#endregion

		/***********************************************************************/
		/*                             System methods                          */
		/***********************************************************************/
		#region System Methods
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				// The ToolTipManager disposes its ToolTip and its timer, and only on explicit
				// disposal.
				ToolTips.Dispose();
			}
			base.Dispose(disposing);
		}
		#endregion

		/***********************************************************************/
		/*                       IBarClient implementation                     */
		/***********************************************************************/
		#region IBarClient implementation
		private void ConfigureBarClient(IBarClient barClient)
		{
			// Stores the client, announces AddedToHierarchy to it with this host as argument, and
			// caches its optional mouse interface. MouseClient is null when the client does not
			// implement IBarClientMouse. Serialize may call this twice for the same client.
			Client = barClient;
			Client.BarEvent(BarEvent.AddedToHierarchy, this);
			MouseClient = Client as IBarClientMouse;
		}

		bool IHoverTip.TryGetTip(Point p, ref string toolTip)
		{
			// ToolTipManager calls this on each timer tick with the mouse position already
			// converted to client coordinates.
			return Client.GetToolTipText(p, ref toolTip);
		}
		bool IHoverTip.IsTipEnabled()
		{
			// Checked by ToolTipManager on every mouse move before it starts its timer.
			return Client.ShowToolTips();
		}

		/***********************************************************************/
		/*                       IBarClient interface                  */
		/***********************************************************************/
		bool IBarClient.GetToolTipText(Point p, ref string toolTip)
		{
			return Client.GetToolTipText(p, ref toolTip);
		}
		bool IBarClient.ShowToolTips()
		{
			return Client.ShowToolTips();
		}

		object IBarClient.HitTest(bool exact, int x, int y, ref object hint, ref HitType type)
		{
			// In compact mode only points inside State.BarRect reach the client; anything outside
			// returns null with hint and type untouched. MouseLocationToScreen and
			// IHitTest.HitTest both come through here, so this filter also decides whether the
			// ambient mouse handler sees a click.
			if(    State.Compact
				&& !State.BarRect.Contains(x, y))
			{
				return null;
			}

			return Client.HitTest(exact, x, y, ref hint, ref type);
		}

		/// <summary>
		/// Saves or loads size and visibility, then the bar members through State; on load the size
		/// is applied afterwards. The order matters: the client must be known before State's
		/// members are serialized, and it is configured after them if it only arrives from the
		/// store.
		/// </summary>
		void IPersistable.Serialize(bool loading, IPersistBase store)
		{
			// get/set our size stuff
			int theWidth, theHeight;
			// BrokenAutoSize changes both how sizes are written and whether they are read back.
			bool autoSize = ((store.Flags & PersistFlags.BrokenAutoSize) != 0);
			theWidth = this.Width;
			theHeight = this.Height;
			bool theVisible = Visible;
				
			// Saving with the flag writes -1, the default value, so the dimensions read back as
			// not set.
			if(autoSize && !loading)
				theWidth = theHeight = - 1;

			// The pair is skipped only when loading with the flag while State.AutoSize is already
			// on; theWidth and theHeight then keep the current control size.
			if(! autoSize || ! loading || ! State.AutoSize)
			{
				store.Serialize("Width", ref theWidth, -1);
				store.Serialize("Height", ref theHeight, -1);
			}
			store.Serialize("Visible", ref theVisible, true);

			// Remembered before State can replace Client through the ref parameter below.
			bool clientNull = Client == null;

			// bar client first
			if(! loading && clientNull == false)
			{
				// When saving, the existing client is announced again and its mouse interface
				// re-cached before the members are written.
				ConfigureBarClient(Client);
			}
			// Passing Client by ref lets loading supply the client object from the store.
			State.SerializeBarMembersOnly(loading, store, ref Client);

			if(! loading)
			{
				// AddToHierarchy now that we're fully initialized
				DrawHelpers.SetDisplayInfoRecursive(State.TitleCollection, this);
			}

			// A client that was null on entry can only have come from the store, so it is
			// configured now, after State has finished.
			if(clientNull)
			{
				ConfigureBarClient(Client);
			}

			if(loading)
			{
				// Raised so that ApplySize and the Visible change below do not start frame layout:
				// OnVisibleChanged checks for zero, and OnResize passes the check to the client.
				++LayoutSuspend;

				// now it's safe to set our size 
				if(autoSize || ! State.AutoSize)
				{
					// -1 means no stored size. ApplySize also switches AutoSize off, so loading an
					// explicit size leaves the bar fixed-size.
					if(theWidth >= 0)
						ApplySize(theWidth, true);
					if(theHeight >= 0)
						ApplySize(theHeight, false);
				}

				// set visible also
				Visible = theVisible;

				--LayoutSuspend;
			}
		}

		object IHitTest.HitTest(int x, int y, ref object hint)
		{
			// Non-exact hit test routed through this host's own IBarClient.HitTest so the
			// compact-mode filter applies; the hit type is discarded.
			HitType type = HitType.Undefined;
			return ((IBarClient) this).HitTest(false, x, y, ref hint, ref type);
		}
		#endregion

		/***********************************************************************/
		/*                          Overrides of Control                       */
		/***********************************************************************/
		#region Control's Overrides
		protected override void OnVisibleChanged(EventArgs ev)
		{
			// Layout is skipped while LayoutSuspend or the frame's IgnoreLayout is nonzero, so
			// changes made during layout or loading do not start another layout.
			if(LayoutSuspend == 0 && Frame != null && Frame.IgnoreLayout == 0)
				Frame.RecalcLayout(null, LayoutFlag.None);
		}

		protected override void SetVisibleCore(bool value)
		{
			// AutoVisible records the visibility last requested, which IBarClient.Visible reports
			// when no visibility request is active.
			if(value)	
				State.Flags |= BarFlags.AutoVisible;
			else
				State.Flags &= ~BarFlags.AutoVisible;
			base.SetVisibleCore (value);
		}

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown (e);

			// The Legend bit is set only while a resize drag runs, so Escape cancels the drag:
			// OnCancel erases the drag strip and MousePostProcessing gives the mouse back to the
			// client, leaving the size unchanged.
			if((State.InternalFlags & PaintLayers.Legend) != 0
				&& e.KeyCode == Keys.Escape)
			{
				MouseClient.OnCancel();
				MousePostProcessing();
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			// if in a frame wait for it to handle it if in client
			MouseEventArgsX xargs = MouseLocationToScreen(e);
			// The ambient handler is offered the press only when the hit test found an object; the
			// first of the three handlers that claims it ends the chain.
			if(AmbientMouse != null && xargs != null)
			{
				AmbientMouse.OnMouseDown(xargs);
				if(xargs.isHandled)
					return;
			}
			
			// if the client doesn't want to handle it, then we will
			if(MouseClient != null && MouseClient.OnMouseDown(
				(MouseButton)e.Button, e.X, e.Y, e.Clicks, e.Delta))
				return;

			// and finally if its binned we will
			if((State.Flags & BarFlags.Sizeable) != 0)
			{
				// Starting a drag swaps MouseClient to a SplitDragHandler, so later moves,
				// releases and Escape go to it until MousePostProcessing restores the client's
				// handler.
				if(TestForResizing(e.X, e.Y))
				{
					MouseClient = new SplitDragHandler(this, e.X, e.Y);
					State.InternalFlags |= PaintLayers.Legend;
				}
			}
		}

		protected override void OnMouseEnter(EventArgs ev)
		{
			if(MouseClient != null)
				MouseClient.OnMouseEnter();
		}

		protected override void OnMouseLeave(System.EventArgs e)
		{
			// Leaving stops the tooltip timer and forgets the last tip text.
			ToolTips.OnMouseLeft(e);

			if(MouseClient != null)
				MouseClient.OnMouseLeave();
		}

		protected override void OnHandleDestroyed(EventArgs e)
		{
			// Stops and disposes the tooltip timer; afterwards mouse moves no longer start one.
			ToolTips.OnHandleGone(e);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			ToolTips.OnMouseMoved(e);

			// The resize cursor is shown only while no drag runs; during a drag SplitDragHandler
			// sets the cursor itself.
			if(    (State.Flags & BarFlags.Sizeable) != 0
				&& (State.InternalFlags & PaintLayers.Legend) == 0)
			{
				if(TestForResizing(e.X, e.Y))
				{
					// Docks with the VSNAP bit resize horizontally and get the vertical-split
					// cursor; the others get the horizontal-split cursor.
					Cursor = ((uint)State.Docked & (uint)Docked.VSNAP) != 0 
						? Cursors.VSplit : Cursors.HSplit;
					// Over the resize edge the move is not passed to the client.
					return;
				}
				else
					// reset cursor to what our container says it should be
					Cursor = Cursors.Arrow;
			}

			if(MouseClient != null)
				MouseClient.OnMouseMove((MouseButton)e.Button, e.X, e.Y, e.Clicks, e.Delta);
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			// if in a frame wait for it to handle it if in client
			MouseEventArgsX xargs = MouseLocationToScreen(e);
			if(AmbientMouse != null && xargs != null)
			{
				AmbientMouse.OnMouseUp(xargs);
				if(xargs.isHandled)
					return;
			}
			
			// allow client to handle it if want (a client that is captured)
			bool handled = false;
			if(MouseClient != null)
			{
				// During a drag MouseClient is the SplitDragHandler, whose OnMouseUp applies the
				// new size and returns false; MousePostProcessing then restores the client's
				// handler.
				handled = MouseClient.OnMouseUp(
					(MouseButton)e.Button, e.X, e.Y, e.Clicks, e.Delta);
				MousePostProcessing();
			}

			// if not handled and point within client, then Configure
			if(! handled && e.Button == MouseButtons.Right)
			{
				// A right-button release that nothing handled asks the client to configure itself
				// at the click point, also when MouseClient is null.
				Client.BarEvent(BarEvent.Configure, new Point(e.X, e.Y));
			}
		}

		protected override void OnParentChanged(EventArgs ev)
		{
			// The Title bit is set by the AutoSize setter and, for auto-sized bars, by
			// RecalcFrameLayout, so parent changes trigger frame layout for auto-sized bars.
			if(    LayoutSuspend == 0 
				&& (State.InternalFlags & PaintLayers.Title) != 0
				&& Frame != null && Frame.IgnoreLayout == 0)
			{
				Frame.RecalcLayout(null, LayoutFlag.None);
			}
		}

		protected override void OnResize(EventArgs ev)
		{
			// The argument is false inside a suspended layout section and true otherwise.
			Client.BarEvent(BarEvent.ClientResize, LayoutSuspend == 0);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			PaintInfo pi = new PaintInfo();
			pi.gx = new GraphicsEx(e.Graphics);

			// pi.r, pi.rClient and pi.rAll all start as the full client rectangle.
			pi.rClient = pi.rAll = pi.r = ClientRectangle;

			// display area info
			if(Frame != null)
			{
				// Without a frame the adornment info keeps its defaults.
				pi.adornment = Frame.GetAdornmentInfo(ref pi.adornmentInfo);
			}

			pi.adornmentInfo.clrExternal = pi.adornmentInfo.clrBack;

			// Location of the last bar rectangle, recorded by RecalcLayout.
			pi.adornmentInfo.ptOffset = AdornmentOffset;

			pi.adornmentInfo.toolBorder = State.ToolBorderStyle;

			// we always do all now since we are double buffered
            ((IBar) this).Paint(PaintBar.All, ref pi);
		}

		/// <summary>
		/// Left empty because the background is drawn within OnPaint; with AllPaintingInWmPaint
		/// there is no separate erase pass.
		/// </summary>
		protected override void OnPaintBackground(PaintEventArgs e)
		{
			// never - paint in OnPaint event
		}
		#endregion

		/***********************************************************************/
		/*               Bar member methods of IBarImpl                        */
		/***********************************************************************/
		#region  Bar method overrides and members
		void IBar.AddToFrame(IFrame barFrame, bool isAssociated)
		{
			Frame  = barFrame;
			Client.BarEvent(BarEvent.AddedToFrame, barFrame);
			// AmbientMouse stays null when the frame's ambient object is not an IMouseHandler, and
			// mouse events then skip that stage.
			AmbientMouse = Frame.Ambient as IMouseHandler;
			if(isAssociated)
				State.Flags |= BarFlags.IsAssociated;
		}

		bool IBar.PaintTest(PaintBar whatPaint)
		{
			return State.OnPaintTest(whatPaint);
		}

		bool IBar.Paint(PaintBar whatPaint, ref PaintInfo pi)
		{
			return State.OnPaint(whatPaint, ref pi, Client);
		}

		void IBar.RecalcLayout(BarLayoutEventArgs eventArgs)
		{
			// Adapts State to the current bar bounds and returns whether the bar is visible.
			bool isVisible = State.ApplyCompactSettings(Client, eventArgs, State.BarBounds.Size);
			AdornmentOffset = eventArgs.m_rectLastBar.Location;
			// With NoBounds only the offset is updated; otherwise the control moves to the client
			// rectangle computed by the frame.
			if(((uint)eventArgs.m_flags & (uint)LayoutFlag.NoBounds) == 0)
			{
				// Suspending while visible makes OnResize report false and stops OnVisibleChanged
				// and OnParentChanged from asking the frame for layout in the middle of its own
				// pass.
				if(isVisible)
					++LayoutSuspend;
				SetBounds(eventArgs.m_rectLastBarClient.X, eventArgs.m_rectLastBarClient.Y, 
					eventArgs.m_rectLastBarClient.Width, eventArgs.m_rectLastBarClient.Height);
				if(isVisible)
					--LayoutSuspend;
				// Passing true also invalidates child controls.
				Invalidate(true);
			}
		}
		#endregion

		/***********************************************************************/
		/*                       IBarClient interface                  */
		/***********************************************************************/
		#region IBarClient interface
		int IBarClient.BarEvent(BarEvent what, object arg)
		{
			switch(what)
			{
				case BarEvent.CalcRequiredSize:
				{
					int requiredSize = Client.BarEvent(what, arg);
					// A client that reports 0 is given 1000 instead, so this path never returns
					// zero to the frame.
					return requiredSize != 0 ? requiredSize : 1000;
				}

				case BarEvent.DoubleBuffer:
					// arg must be a boxed bool; any other type throws InvalidCastException on
					// unboxing.
					SetStyle(ControlStyles.DoubleBuffer, (bool) arg);
					return 0;

				case BarEvent.ForceInvalidate:
					Invalidate();
					return 0;

				// Sets or clears the Labels bit, which makes IBarClient.Visible report the
				// control's real visibility instead of the AutoVisible flag.
				case BarEvent.RequestVisibility:
					if((bool) arg)
						State.InternalFlags |= PaintLayers.Labels;
					else
						State.InternalFlags &= ~PaintLayers.Labels;
					return 0;

				default:
					return Client.BarEvent(what, arg);
			}
		}
		#endregion

		/***********************************************************************/
		/*                          Public Methods                             */
		/***********************************************************************/
		#region Public methods
		internal void ApplySize(int atom, bool width)
		{
			// Any explicit size switches AutoSize off, which also clears the Title bit.
			AutoSize = false;

			// atom is the inner size and the stored bounds add the total margins. Example: atom
			// 200 with margins of 6 by 10 stores 206 as width, or 210 as height.
			Size margins = State.GetTotalMargins();

			if(width)
			{
				State.BarBounds.Width = atom + margins.Width;
				State.Width = State.BarBounds.Width;
			}
			else
			{
				State.BarBounds.Height = atom + margins.Height;
				State.Height = State.BarBounds.Height;
			}
		}
		#endregion

		/***********************************************************************/
		/*                        IDisplay implementation                      */
		/***********************************************************************/
		#region IBarImpl implementation
		int IBarClient.Width
		{
			// The getter returns the control's current width, while the setter stores value plus
			// margins in State and, when in a frame, asks for layout to resize the control.
			get { return Width; }
			set
			{
				ApplySize(value, true); 
				if(Frame != null)
					Frame.RecalcLayout(null, LayoutFlag.None);
			}
		}

		int IBarClient.Height
		{
			get { return Height; }
			set
			{
				ApplySize(value, false); 
				if(Frame != null)
					Frame.RecalcLayout(null, LayoutFlag.None);
			}
		}

		bool IBarClient.PaintClient(PaintBar whatPaint, ref PaintInfo pi)
		{
			// Nothing is drawn here; painting goes through State.OnPaint with the real Client.
			return false;
		}

		void IBarClient.GetCompactDisplay(Docked docked, ref Rectangle r, ref Size sizeMinimum, ref Size sizeMaximum)
		{
		}

		Color IBarClient.BackColor
		{
			get { return Client.BackColor; }
			set { Client.BackColor = value; }
		}

		IFrame IBar.Frame
		{
			get { return Frame; }
		}

		IBarImpl IBarClient.Bar
		{
			// No bar is reported for this host in its client role.
			get { return null; }
		}

		bool IBarClient.Visible
		{
			get
			{ 
				// With a visibility request active this is the real Visible state; otherwise it is
				// the last value passed to SetVisibleCore.
				if((State.InternalFlags & PaintLayers.Labels) != 0)
					return Visible;

				if((State.Flags & BarFlags.AutoVisible) == 0)
					return false;
				
				return true;
			}
			set { Visible = value; }
		}

		Font IBarImpl.MyFont
		{
			get { return Font; }
		}

		void IBarImpl.RecalcFrameLayout(bool invalidateMemberLayout)
		{
			// For auto-sized bars the Series and Title bits are set before layout runs. Frame must
			// already be set by AddToFrame.
			if(invalidateMemberLayout && State.AutoSize)
				State.InternalFlags |= PaintLayers.Series | PaintLayers.Title;
			Frame.RecalcLayout(null, LayoutFlag.None);
		}

		object IBarImpl.TitleCollection
		{
			get
			{ 
				// Created on first access and wired to this control as display info for its
				// titles.
				if(State.TitleCollection == null)
				{
					State.TitleCollection = new TitleCollection();
					DrawHelpers.SetDisplayInfoRecursive(State.TitleCollection, this);
				}
				return State.TitleCollection;
			}
		}

		int IBarImpl.ExternalGap
		{
			// GapAtom counts only while the Gap flag is set; the setter stores it regardless.
			get { return (State.Flags & BarFlags.Gap) == 0 ? 0 : State.GapAtom;	}
			set { State.GapAtom = value; }
		}

		Size IBarImpl.InternalGap
		{
			get { return State.CaptionGap; }
			set { State.CaptionGap = value; }
		}

		object IBarImpl.Control
		{
			get { return this; }
		}

		public override Rectangle DisplayRectangle
		{
			// The client area reduced by State's external margin; a zero-width or zero-height
			// client area is returned unchanged.
			get { return DisplayAreaRectangle; }
		}

		Rectangle IBarImpl.PaintRectangle
		{
			get { return State.BarRect; }
		}

		#endregion

		/// <FXProperty extendedCategory="API">
		/// Determines the Docked value for the bar.
		/// </FXProperty>
		public Docked Docked 
		{ 
			set 
			{
				// The dock also decides the resize edge used by TestForResizing and
				// SplitDragHandler; a control already in a frame re-runs layout with member layout
				// invalidated.
				State.SetDocked(value);
				// refresh everything
				if(Frame != null)
					((IBarImpl) this).RecalcFrameLayout(true);
			}
			get { return State.Docked; } 
		}

		/// <FXProperty extendedCategory="Dynamic" canBeNull="false">
		/// Determines if the bar's size is automatically adjusted.
        /// </FXProperty>
		public bool AutoSize
		{
			set 
			{
				// Turning it on sets the Title bit and asks the frame for layout; turning it off
				// only clears the bit and keeps the current bounds.
				State.AutoSize = value; 
				if(value == true)
				{
					State.InternalFlags |= PaintLayers.Title;
					if(Frame != null)
						Frame.RecalcLayout(null, LayoutFlag.None);
				}
				else
					State.InternalFlags &= ~PaintLayers.Title;
			}
			get { return State.AutoSize; }
		}

		/// <FXProperty extendedCategory="Appearance" canBeNull="false">
		/// Determines if the display area is drawn.
		/// </FXProperty>
		public bool DrawingArea
		{
			set { State.DrawingArea = value; Invalidate(); }
			get { return State.DrawingArea; }
		}

		/// <FXProperty extendedCategory="Appearance" canBeNull="false">
		/// Determines if the bar is displayed in its compact mode.
		/// </FXProperty>
		public bool Compact
		{
			set { State.Compact = value; Invalidate(); }
			get { return State.Compact; }
		}

		/// <FXProperty extendedCategory="Appearance" canBeNull="false">
		/// Determines how the toolborder is drawn.
        /// </FXProperty>
		public ToolBorder ToolBorder
		{
			set { State.ToolBorder = value; Invalidate(); }
			get { return State.ToolBorder; }
		}

		/// <FXProperty hide="true">
		/// Determines the layout positioning object for the bar.
		/// </FXProperty>
		public IAdornment BorderObject
		{
			// Changing the border object does not repaint.
			set { State.BorderObject = value; }
			get { return State.BorderObject; }
		}

		/// <FXProperty hide="true">
		/// The public flags for behavior of the bar.
		/// </FXProperty>
		public BarFlags StateFlags
		{
			get { return State.Flags; }
			set { State.Flags = value; }
		}

		/// <FXProperty hide="true">
		/// The ID of the bar.
		/// </FXProperty>
		public int ID
		{
			get { return State.ID; }
			set { State.ID = value; }
		}

		public BarFlags Flags
		{
			// Flags and StateFlags both read and write State.Flags.
			set	{ State.Flags = value; }
			get { return State.Flags; }
		}

		/***********************************************************************/
		/*                            Internal Methods                         */
		/***********************************************************************/
		#region Internal methods
		private void MousePostProcessing()
		{
			// If the Legend bit marks a drag, the mouse goes back to the client's handler and the
			// bit is cleared; otherwise nothing changes.
			if((State.InternalFlags & PaintLayers.Legend) != 0)
			{
				// restore the client
				MouseClient = Client as IBarClientMouse;
				State.InternalFlags &= ~PaintLayers.Legend;
			}
		}

		private Rectangle DisplayAreaRectangle
		{
			get
			{
				// get the display area rectangle
				Rectangle r = ClientRectangle;
				if(r.Width == 0 || r.Height == 0)
					return r;
				State.AdjustForExternalMargin(ref r, false);
				return r;
			}
		}

		private bool TestForResizing(int x, int y)
		{
			// Tells whether a point lies within ResizeWidth pixels of the resize edge on the axis
			// the dock resizes. For Left the edge is State.BarSize.Width, for Top
			// State.BarSize.Height, and for every other dock 0. Example: docked Left with
			// BarSize.Width 150, x 148 gives 2 < 4, true; x 154 gives 4, false.
			int resizeFrom = 0;
			int mouseXY;

			bool isX = ((uint) State.Docked & (uint) Docked.VSNAP) != 0;

			if(isX)
			{
				if(State.Docked == Docked.Left)
					resizeFrom = State.BarSize.Width;
				mouseXY = x;
			}
			else
			{
				if(State.Docked == Docked.Top)
					resizeFrom = State.BarSize.Height;
				mouseXY = y;
			}

			return Math.Abs(mouseXY - resizeFrom) < ResizeWidth;
		}

		private MouseEventArgsX MouseLocationToScreen(MouseEventArgs e)
		{
			// Runs an exact hit test at the mouse point and wraps the event with the hit object,
			// hint and type; null when nothing was hit, which skips the ambient handler.
			object hint = null;
			HitType type = HitType.Undefined;
			object dataObject = ((IBarClient) this).HitTest(true, e.X, e.Y, ref hint, ref type);
			if(dataObject == null)
				return null;

			MouseEventArgsX xargs = new MouseEventArgsX(e, dataObject, hint, type);
			return xargs;
		}

		////////////////////////////////////////////////////////////////
		///// Display info support (IDisplayInfo)
		////////////////////////////////////////////////////////////////
		#region 	Display info support
		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo iDisplay)
		{
			// Stored for font, color and print-scaling lookups, and passed on to the client.
			State.Display = iDisplay;
			DrawHelpers.SetDisplayInfoRecursive(Client, iDisplay);
		}

		Font IDisplayInfo.Font
		{
			get
			{
				// Null until SetDisplayInfo has supplied a display.
				if(State.Display != null)
					return State.Display.Font;
				return null; 
			}
		}

		void IDisplayInfo.Repaint()
		{
			Invalidate();
		}

		void IDisplayInfo.UpdateMargin(SetPropFlag propID)
		{
			// Repaints only when State reports that the margin change affected it.
			if(State.OnUpdateMargin(propID, Client))
				Invalidate();
		}

		void IDisplayInfo.GetMargins(ref Size internalGap, ref Size externalGap)
		{
			// This host reports no margins of its own.
			internalGap.Width = internalGap.Height = 0;
			externalGap.Width = externalGap.Height = 0;
		}
		Color IDisplayInfo.GetElementColor(ElementColor element, Color defaultValue)
		{
			// Forwarded to the display set by SetDisplayInfo, which must have run first; XScrToPrn
			// below works the same way.
			return State.Display.GetElementColor(element, defaultValue); 
		}
		int IDisplayInfo.XScrToPrn(int x)
		{
			return State.Display.XScrToPrn(x);
		}
		#endregion

		Graphics IBarImpl.CreateGraphics()
		{
			return CreateGraphics(); }		// Control
		bool IBarImpl.Capture
		{ set { Capture = value; } get { return Capture; } }
		void IBarClient.Invalidate()
		{ Invalidate(); }		
		#endregion

		/***********************************************************************/
		/*                              Fields                                 */
		/***********************************************************************/
		#region Fields
		/// <summary>
		/// Suppresses layout recalculation while nonzero.
		/// </summary>
		internal int LayoutSuspend = 0;

		/// <summary>
		/// Contains the width of the resizing target area.
		/// </summary>
		internal const int ResizeWidth = 4;

		/// <summary>
		/// Contains all bar members.
		/// </summary>
		internal BarState State;

		/// <summary>
		/// Stores the location of the last bar rectangle.
		/// </summary>
		internal Point AdornmentOffset;

		/// <summary>
		/// Stores ref to BarFrame.
		/// </summary>
		internal IFrame Frame;

		/// <summary>
		/// Stores ref to BarClient.
		/// </summary>
		internal IBarClient Client;

		/// <summary>
		/// Stores ref to mouse messages handler.
		/// </summary>
		internal IMouseHandler AmbientMouse;

		/// <summary>
		/// Stores ref to mouse messages handler for bar client.
		/// </summary>
		internal IBarClientMouse MouseClient;

		/// <summary>
		/// Stores tooltip class instance.
		/// </summary>
		internal ToolTipManager ToolTips;
		#endregion
	}
	#endregion

	/***************************************************************************/
	/*                              ToolTip Timer                              */
	/***************************************************************************/
	#region ToolTip Timer
	sealed class ToolTipManager : IDisposable
	{
		/// <summary>
		/// ToolTipManager pairs a ToolTip with a one-shot timer: mouse moves over Owner start the
		/// timer, and each tick asks Provider for the text at the mouse point, updating the ToolTip
		/// when it changed.
		/// </summary>
		internal ToolTip		TipHelper;
		private ITimerControl	m_timer;
		/// <summary>
		/// Text last given to the ToolTip; null after the mouse leaves, so the next tick's text
		/// counts as new.
		/// </summary>
		private string			m_toolTipInfo;
		/// <summary>
		/// Set by SetTipText so that the next mouse move is ignored instead of restarting the
		/// timer.
		/// </summary>
		private bool			m_timerReset;
		internal Control		Owner;
		internal IHoverTip      Provider;

		public ToolTipManager(Control ctrl)
		{
			Owner = ctrl;
			// Null when the owner does not implement IHoverTip.
			Provider = Owner as IHoverTip;

			TipHelper = new ToolTip();
			m_toolTipInfo = null;
			TipHelper.Active = true;
			// ShowAlways shows tips even when the owner's form is not active.
			TipHelper.ShowAlways = true;

			m_timerReset = false;

			// Windows Forms timers don't tick on early .NET 1.1 runtimes,
			// use a thread timer that invokes the handler there.
			Version version = Environment.Version;
			// Only runtimes matching all four parts of this test get ThreadTimer; every other
			// runtime uses ControlTimer. Both start with the ToolTip's InitialDelay.
			if(version.Major == 1 &&
				version.Minor == 1 &&
				version.Build <= 4322 &&
				version.Revision < 535)
			{
				m_timer = new ThreadTimer(Owner, new EventHandler(OnTimerTick), 
					TipHelper.InitialDelay);
				return;
			}

			m_timer = new ControlTimer(new EventHandler(OnTimerTick), 
				TipHelper.InitialDelay);
		}

		public void Dispose()
		{
			TipHelper.Dispose();
			if(m_timer != null)
			{
				m_timer.Dispose();
				m_timer = null;
			}
		}

		public void SetTipText(string toolTipInfo)
		{
			m_timerReset = true;
			m_toolTipInfo = toolTipInfo;
			TipHelper.SetToolTip(Owner, toolTipInfo);
		}

		private void OnTimerTick(object sender, EventArgs ev)
		{
			// Control.MousePosition is in screen coordinates. Example: screen (500, 300) with the
			// owner's client origin at screen (400, 250) gives p = (100, 50).
			Point p = Control.MousePosition;
			string toolTipInfo = m_toolTipInfo;
			p = Owner.PointToClient(p);
			bool doPopup = Provider.TryGetTip(p, ref toolTipInfo);

			// Stopping on every tick makes the timer fire once per StartTimer; a shown tip sets
			// the next wait to ReshowDelay, no tip resets it to InitialDelay.
			m_timer.StopTimer(doPopup ? TipHelper.ReshowDelay : TipHelper.InitialDelay, false);

			// Strings compare by value here, so only changed text reaches the ToolTip.
			if(m_toolTipInfo != toolTipInfo)
			{
				SetTipText(toolTipInfo);
			}
		}

		public void OnHandleGone(EventArgs ev)
		{
			if(m_timer != null)
			{
				// -1 keeps the interval and true disposes the timer; once the field is null, later
				// starts and stops do nothing.
				m_timer.StopTimer(-1, true);
				m_timer = null;
			}
		}

		public void OnMouseMoved(MouseEventArgs ev)
		{
			if(m_timerReset)
			{
				m_timerReset = false;
				return;
			}

			if(    Provider.IsTipEnabled()
				&& m_timer != null)
				m_timer.StartTimer();
		}

		public void OnMouseLeft(EventArgs ev)
		{
			if(m_timer != null)
				m_timer.StopTimer(TipHelper.InitialDelay, false);

			m_toolTipInfo = null;
		}
	}
	#endregion

	#region Timer
	/// <summary>
	/// A Windows Forms timer, ticking on the UI thread, that calls the tooltip handler each
	/// Interval until stopped.
	/// </summary>
	sealed class ControlTimer : System.Windows.Forms.Timer, ITimerControl
	{
		public ControlTimer(EventHandler handler, int nextInterval) : base()
		{
			// Enabling here starts the timer as soon as it is built.
			Enabled = true;
			Interval = nextInterval;
			base.Tick += handler;
		}
		void ITimerControl.StopTimer(int nextInterval, bool dispose)
		{
			base.Stop();
			// -1 keeps the current interval.
			if(nextInterval != -1)
				base.Interval = nextInterval;
			if(dispose)
				base.Dispose();
		}
		void ITimerControl.StartTimer()
		{
			base.Start();
		}
	}

	// Timer based on a thread timer which invokes the handler on the control's thread.
	sealed class ThreadTimer : ITimerControl, IDisposable
	{
		private System.Threading.Timer	m_timer;
		private EventHandler			m_handler;
		private Control					m_ctrl;
		private int						m_nextInterval;

		public ThreadTimer(Control ctrl, EventHandler handler, int nextInterval)
		{
			m_handler = handler;
			m_ctrl = ctrl;
			m_nextInterval = nextInterval;
			// Created disabled: -1 for due time and period means no callback is scheduled until
			// StartTimer.
			m_timer = new System.Threading.Timer(
				new System.Threading.TimerCallback(OnTimerCallback), null, -1, -1);
		}

		private void OnTimerCallback(object stateInfo)
		{
			// The callback runs on a pool thread; Control.Invoke runs the handler on the control's
			// thread and waits for it, supplying sender and empty event args for an EventHandler.
			m_ctrl.Invoke(m_handler);
		}

		public void StopTimer(int nextInterval, bool dispose)
		{
			if(m_timer != null)
			{
				m_timer.Change(-1, -1);
				// Unlike ControlTimer, -1 is stored too, so a later StartTimer would schedule
				// nothing; the handle-destroyed path that passes -1 also disposes.
				m_nextInterval = nextInterval;
				if(dispose)
					Dispose();
			}
		}

		public void StartTimer()
		{
			if(m_timer != null)
				m_timer.Change(m_nextInterval, -1);
		}

		public void Dispose()
		{
			if(m_timer != null)
			{
				m_timer.Dispose();
				m_timer = null;
			}
		}
	}
	#endregion

	/***********************************************************************/
	/*                           Mouse Tracking                            */
	/***********************************************************************/
	#region Resizing
	internal sealed class SplitDragHandler : IBarClientMouse
	{
		/// <summary>
		/// The handler BarHost installs for a resize drag. It draws an inverted strip along the
		/// resize edge in screen coordinates, moves it with the mouse, and on release changes
		/// State.BarBounds by the total distance dragged.
		/// </summary>
		BarHost		m_bar;
		Rectangle	m_rect;
		Docked		m_docked;
		/// <summary>
		/// m_from is the last mouse coordinate on the drag axis, m_mouseDown the one where the drag
		/// began; both are client coordinates.
		/// </summary>
		int			m_from, m_mouseDown;

		public SplitDragHandler(BarHost bar, int x, int y)
		{
			m_bar = bar;
			m_docked = m_bar.State.Docked;

			// The whole client area in screen coordinates, narrowed below to a strip ResizeWidth
			// wide. Left docks put it at the right edge and Top docks at the bottom; other docks
			// keep it at the left or top edge, matching TestForResizing.
			m_rect = m_bar.RectangleToScreen(m_bar.ClientRectangle);
			if(((uint) m_docked & (uint) Docked.VSNAP) != 0)
			{
				if(m_docked == Docked.Left)
					m_rect.X = m_rect.Right - BarHost.ResizeWidth;
				m_rect.Width = BarHost.ResizeWidth;
				m_from = x;
			}
			else
			{
				if(m_docked == Docked.Top)
					m_rect.Y = m_rect.Bottom - BarHost.ResizeWidth;
				m_rect.Height = BarHost.ResizeWidth;
				m_from = y;
			}

			m_mouseDown = m_from;

			// display the resizing mouse
			ControlPaint.FillReversibleRectangle(m_rect, Color.Gray);

			// A SecurityException from Focus is ignored and the drag goes on without focus.
			try
			{
				bar.Focus();
			}
			catch(SecurityException)
			{
			}
		}

		/***********************************************************************/
		/*                    IBarClientMouse implementation                   */
		/***********************************************************************/
		#region IBarClientMouse implementation
		public bool OnMouseDown(MouseButton button, int x, int y, int clicks, int delta)
		{
			// Clicks during a drag are not claimed.
			return false;
		}
		
		public bool OnMouseMove(MouseButton button, int x, int y, int clicks, int delta)
		{
			Point ptDiff = new Point(0, 0);

			// find the difference
			if(((uint) m_docked & (uint) Docked.VSNAP) != 0)
			{
				ptDiff.X = x - m_from;
				m_from = x;
				m_bar.Cursor = Cursors.VSplit;
			}
			else
			{
				ptDiff.Y = y - m_from;
				m_from = y;
				m_bar.Cursor = Cursors.HSplit;
			}

			// Only motion along the drag axis moves the strip. FillReversibleRectangle inverts the
			// screen, so drawing the same rectangle again erases it; each draw is paired with an
			// erase.
			if(ptDiff.IsEmpty)
				return false;

			// remove the old
			ControlPaint.FillReversibleRectangle(m_rect, Color.Gray);

			// draw the new
			m_rect.Offset(ptDiff);
			ControlPaint.FillReversibleRectangle(m_rect, Color.Gray);

			return false;
		}
		
		public bool OnMouseUp(MouseButton button, int x, int y, int clicks, int delta)
		{
			// remove the old
			ControlPaint.FillReversibleRectangle(m_rect, Color.Gray);

			// The size change uses the total distance from the press. Docked Left, pressed at x
			// 100 and released at 130: width grows by 30; docked Right the same release shrinks it
			// by 30. A release where the drag began changes nothing and skips layout.
			if(((uint) m_docked & (uint) Docked.VSNAP) != 0)
			{
				if(x == m_mouseDown)
					return false;
				m_bar.State.BarBounds.Width += m_docked == Docked.Left ? x - m_mouseDown : m_mouseDown - x;
			}
			else
			{
				if(y == m_mouseDown)
					return false;
				m_bar.State.BarBounds.Height += m_docked == Docked.Top ? y - m_mouseDown : m_mouseDown - y;
			}

			// redraw the stuff
			m_bar.Frame.RecalcLayout(null, LayoutFlag.None);

			// Returning false lets BarHost treat a right-button release as unhandled.
			return false;
		}
		
		public void OnMouseLeave() {}

		public void OnMouseEnter() {}

		/// <summary>
		/// Erases the strip without changing the size; BarHost restores the client's handler
		/// afterwards.
		/// </summary>
		public void OnCancel()
		{
			// remove the old
			ControlPaint.FillReversibleRectangle(m_rect, Color.Gray);
		}		
		#endregion
	}
	#endregion
} // namespace SysaVo.ChartFX
