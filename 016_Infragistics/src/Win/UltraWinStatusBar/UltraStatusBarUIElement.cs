using System;
using System.Drawing;
using System.Security.Permissions;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Win.UltraWinStatusBar;


namespace Infragistics.Win.UltraWinStatusBar
{
    /// <summary>
    /// Ui element for the UltraStatusBar.
    /// </summary>
    public class UltraStatusBarUIElement : ControlUIElementBase
    {
		/// <summary>
		/// Cached between layouts and recreated by ImageAndTextElement once disposed, so it is only
		/// shown when the panels are hidden.
		/// </summary>
		private ImageAndTextUIElement imageTextElement = null;
		/// <summary>
		/// Cached between layouts so the same grip element is reused until it is disposed.
		/// </summary>
		private SizeGripUIElement sizeGripElement = null;

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="owner">UltraStatusBar control.</param>
		public UltraStatusBarUIElement( UltraStatusBar owner ) : base( owner, owner )
        {
		}

		#endregion Constructor

		#region UltraStatusBar

		/// <summary>
		/// Retrieves the UltraStatusBar control.
		/// </summary>
		public UltraStatusBar UltraStatusBar
		{
			get
			{
				// Null when the control is not an UltraStatusBar; callers in this class use the
				// result without a check.
				return this.Control as UltraStatusBar;
			}
		}

		#endregion UltraStatusBar

		#region BorderStyle

		/// <summary>
		/// Ultrastatusbar will supply this value as the default
		/// window edge style for border elements
		/// created within the status bar control
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				// Border elements created inside the bar fall back to the bar's resolved border
				// style.
				return this.UltraStatusBar.BorderStyleResolved;
			}
 		}

		#endregion BorderStyle

        #region SizeGripElement

        // A new size grip element is created if the previous one has been disposed.
        //
        private SizeGripUIElement SizeGripElement
		{
			get
			{
                // A disposed element cannot be added again, so a fresh one replaces it.
                if ( null == this.sizeGripElement || this.sizeGripElement.Disposed )
					this.sizeGripElement = new SizeGripUIElement( this );

				return this.sizeGripElement;
			}
		}

        private ImageAndTextUIElement ImageAndTextElement
        {
            get
            {
                // A reused element is re-pointed at the bar, so it always draws the control's
                // current image and text.
                if ( null == this.imageTextElement || this.imageTextElement.Disposed )
                    this.imageTextElement = new ImageAndTextUIElement( (IUIElementImageAndTextProvider)this.UltraStatusBar, this );
                else
                    this.imageTextElement.InitProvider( (IUIElementImageAndTextProvider)this.UltraStatusBar );
                
                return this.imageTextElement;
            }
        }

        #endregion SizeGripElement

        #region InitAppearance

        /// <summary>
        /// Stores all appearance properties (except for alpha) into an appearance object.
        /// </summary>
        /// <param name="appearance">The appearance data to populate</param>
        /// <param name="requestedProps">The flags indicating which properties are unresolved</param>
        protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
        {
            // The control may be gone or disposing while appearance is being resolved, so it is
            // checked before use.
            UltraStatusBar statusBar = this.UltraStatusBar;

            // This method will call UltraStatusBar.ResolveAppearance, which 
            // will call UltraStatusBar.ResolveUIElementAppearance and give
            // the control a chance to supply a default appearance.
            if (statusBar != null && !statusBar.Disposing)
                statusBar.ResolveAppearance(ref appearance, ref requestedProps);

            // Also, give the base the control a chance to apply other properties
            base.InitAppearance(ref appearance, ref requestedProps);
        }

        #endregion InitAppearance

        #region PositionChildElements

        /// <summary>
        /// Called by the framework when child elements need to be repositioned.
        /// </summary>
        protected override void PositionChildElements()
        {
            #region Clear ChildElements

            // The element's child element collection needs to be cleared. We accomplish this
            // by getting the collection and setting the collection reference member
            // to null. This will allow us to lazy-create a new collection only when
            // elements are added, which will occur in the 'PositionChildElements'
            // method.
            //
            UIElementsCollection oldChildElements = this.ChildElements;
            // The old collection is kept in oldChildElements, so its panel and splitter elements
            // can be reused below rather than rebuilt.
            this.childElementsCollection = null;

            #endregion //Clear ChildElements

            #region Calculate Client Rectangle

            // Calculate the client rectangle that we are working inside - i.e. within which the areas are
            // going to be placed. Initially it is the inner rect of this element.
            // 
            Rectangle itemRect = this.RectInsideBorders;

            // Used without a null check, so the element must be attached to an UltraStatusBar
            // before layout.
            UltraStatusBar bar = this.UltraStatusBar;

            // If size grip is to be displayed, calculate the area that is going to be occupued by the size
            // grip and subtract that from itemRect.
            //
            if ( bar.SizeGripVisibleResolved == DefaultableBoolean.True )
            {
                // Leave some space at the right so that the size grip is visible nicely.
                itemRect.Width -= 1; 

                // The grip is square. It shrinks to the smaller of the height and width, e.g. 16
                // in a 300x22 area but 12 in a 300x12 one.
                const int initSizeGripSize = 16;
                int sizeGripSize = initSizeGripSize;

                // We need some space for at least the size grip. If there is not enough horizontal
                // and vertical space available then reduce the size of the size grip.
                // 
                sizeGripSize = Math.Min( sizeGripSize, Math.Min( itemRect.Height, itemRect.Width ) );

                // Set the size grip to occupy the bottom right. 
                this.SizeGripElement.Rect = new Rectangle( itemRect.Right - sizeGripSize, 
                    itemRect.Bottom - sizeGripSize, sizeGripSize, sizeGripSize );

                // The grip is added first, so it comes before every panel element in the child
                // collection.
                this.ChildElements.Add( this.SizeGripElement );

                // Shrink the itemRect by size occupied by the size grip.
                //
                itemRect.Width -= sizeGripSize;

                // Only keep on adding the panels if there is width left.
                //
                if ( itemRect.Width <= 0 )
                    return;
            }

            #endregion //Calculate Client Rectangle

            #region Calculate and add borders

            // Subtract border areas from itemRect.
            //
            UIElementMargins border = this.UltraStatusBar.Padding;

            // Padding is taken off after the grip's space is removed, so the grip itself is not
            // inset by the padding.
            itemRect -= border;

            #endregion //Calculate and add borders

            #region Calculate UltraStatusPanel rects and add UIElements

            #region Only Image and Text

            // If panels are not ebing displayed then instead of doing all that code below
            // just supply the image an text element and return.
            //
            if ( !bar.PanelsVisibleResolved )
            {
				// With panels hidden, every panel is told it has no element, even the visible
				// ones.
				PanelsEnumerator panelsEnum = bar.Panels.GetEnumerator( );
				while ( panelsEnum.MoveNext( ) )
				{
					UltraStatusPanel panel = panelsEnum.Current;
					panel.SetPanelElement( false );
				}

                // A null argument asks for the bar's own colour map rather than a panel's.
                this.ImageAndTextElement.ImageElement.ColorMaps 
                    = this.UltraStatusBar.GetImageColorMap( null );

                this.ImageAndTextElement.Rect = itemRect;
                this.ChildElements.Add( this.ImageAndTextElement );

                return;
            }

            #endregion //Only Image and Text
            
            UltraStatusBar statusBar = this.UltraStatusBar;
            UltraStatusPanelsCollection panels = statusBar.Panels;
            // The collection can be missing, disposed or empty. Then no panel elements are added,
            // but the grip may already be there.
            if ( null == panels || panels.Disposed || panels.Count == 0 )
                return;

            #region Calculate Panel Rects

            // Calculate panel widths.
            UltraStatusPanel lastRealPanel = null;
            // Both counters drop by the same amounts, so they stay equal. Each starts at the full
            // width and ends as the width left after every visible panel's base width plus one
            // spacing per panel.
            int extraSpace = itemRect.Width;
            int extraSpace2 = itemRect.Width;
            int minWidth = 0;
            int totalAutoSizeWidth = 0;
            // Counts visible spring panels. They share whatever width is left above their combined
            // MinWidth.
            int numSpring = 0;
            int interPanelSpacing = statusBar.InterPanelSpacing;
            // Ends up below the last index only when the loop breaks early.
            int lastVisiblePanelIndex = 0;
            for ( int i = 0; i < panels.Count; i++ )
            {
                lastRealPanel = statusBar.Panels[i];
                lastVisiblePanelIndex = i;
                // Hidden or disposed panels take no width and no spacing.
                if ( lastRealPanel.Visible && !lastRealPanel.Disposed )
                {
                    switch ( lastRealPanel.SizingMode )
                    {		
                        case PanelSizingMode.Automatic:						
                            extraSpace -= lastRealPanel.AutoSizeWidth;
                            extraSpace2 -= lastRealPanel.AutoSizeWidth;
                            totalAutoSizeWidth += lastRealPanel.AutoSizeWidth;
                            break;
                        case PanelSizingMode.Spring:
                            extraSpace -= lastRealPanel.MinWidth;
                            extraSpace2 -= lastRealPanel.MinWidth;
                            ++numSpring;
                            minWidth += lastRealPanel.MinWidth;
                            break;
                        case PanelSizingMode.Fixed:
                        default:							
                            extraSpace -= lastRealPanel.Width;
                            extraSpace2 -= lastRealPanel.Width;
                            break;
                    }

                    extraSpace -= interPanelSpacing;
                    extraSpace2 -= interPanelSpacing;
                    // Once the space runs out, the rest of the panels are not measured. The
                    // overflow branch below lays them out.
                    if ( extraSpace2 <= 0 )
                        break;
                }
            }

            // No gap follows the last panel, so its spacing is given back. This happens only when
            // the loop reached the end, which includes the case where the last panel ran the space
            // out.
            if ( lastVisiblePanelIndex == panels.Count - 1 )
            {
                extraSpace += interPanelSpacing;
                extraSpace2 += interPanelSpacing;
            }

            // The status bar does not have enough horizontal space to display all the panels.
            // So display each panel by its fixed or minimum width.
            //
            if ( extraSpace2 <= 0 )
            {
                #region Not Enough Horiz Space

                // Panels are laid out left to right at their base widths until the rect is used
                // up. Each one after that, and any hidden one, is marked as having no element.
                for ( int i = 0; i < panels.Count; i++ )
                {
                    lastRealPanel = statusBar.Panels[i];
                    if ( itemRect.Width <= 0 || !lastRealPanel.Visible || lastRealPanel.Disposed )
                    {
						lastRealPanel.SetPanelElement( false );
                        continue;
                    }

                    int width = 0;
                    switch ( lastRealPanel.SizingMode )
                    {
                        case PanelSizingMode.Automatic:
                            width = lastRealPanel.AutoSizeWidth;
                            break;
                        case PanelSizingMode.Spring:
                            width = lastRealPanel.MinWidth;
                            break;
                        case PanelSizingMode.Fixed:
                        default:
                            width = lastRealPanel.Width;
                            break;
                    }

                    // A width larger than what is left is clipped to the remaining width, so the
                    // last panel shown may be cut short.
                    this.PositionChildElement( lastRealPanel, oldChildElements, ref itemRect, width );
                    // Add the space between the panels.
                    this.PositionInterspaceArea( lastRealPanel, oldChildElements, ref itemRect, interPanelSpacing );
					// Set only after the element has a rect, so the panel never refers to an
					// element that was not placed.
					lastRealPanel.SetPanelElement( true );
                }
                return;

                #endregion //Not Enough Horiz Space
            }

            // So the status bar has enough horizontal space to display the panels. So, size up the panel to fit
            // to what is available.
            //
            if ( extraSpace > 0 )
            {
                #region Need to size up panels

                // Calculate the average size of spring panels.
                int springWidth = minWidth + extraSpace;
                // Starting average for each spring panel. For example, a 300-wide area with a
                // fixed 100 panel, springs with MinWidth 20 and 10, and spacing 2 leaves 166
                // spare. That gives springWidth 196 and an average of 98.
                int springMinSize = ( 0 == numSpring ) ? 0 : springWidth / numSpring;
                int defSpringMinSize = springMinSize;

                // Calculate the average size more.
                if ( numSpring > 0 )
                {
                    // A spring panel whose MinWidth is above the average keeps that MinWidth. It
                    // is taken out of the pool so the rest share what remains.
                    for ( int i = 0; i < panels.Count; i++ )
                    {
                        lastRealPanel = statusBar.Panels[i];
                        if ( lastRealPanel.Visible && !lastRealPanel.Disposed &&
                            PanelSizingMode.Spring == lastRealPanel.SizingMode &&
                            lastRealPanel.MinWidth > springMinSize )
                        {
                            springWidth -= lastRealPanel.MinWidth;
                            --numSpring;
                        }
                    }

                    // If every spring panel kept its MinWidth, the average stays at springMinSize
                    // but is not used.
                    if ( numSpring > 0 )
                        defSpringMinSize = springWidth / numSpring;
                }

                for ( int i = 0; i < panels.Count; i++ )
                {
                    // Same test as the first loop, so the two loops agree on which panels are in
                    // the pool.
                    lastRealPanel = statusBar.Panels[i];
                    if ( itemRect.Width <= 0 || !lastRealPanel.Visible || lastRealPanel.Disposed )
                    {
						lastRealPanel.SetPanelElement( false );
                        continue;
                    }

                    int width = 0;
                    switch ( lastRealPanel.SizingMode )
                    {
                        case PanelSizingMode.Automatic:
                            width = lastRealPanel.AutoSizeWidth;
                            break;
                        case PanelSizingMode.Spring:
                            // Must use the same threshold as the pool loop. Otherwise the panel
                            // counts and springWidth would no longer match.
                            if ( lastRealPanel.MinWidth > springMinSize )
                            {
                                width = lastRealPanel.MinWidth;
                            }
                            else
                            {
                                // The last spring panel takes the whole remainder, so integer
                                // division loses no pixels. For example, a springWidth of 197
                                // split between two panels gives 98 and then 99.
                                width = 1 == numSpring ? springWidth : defSpringMinSize;
                                springWidth -= width;
                                --numSpring;
                            }
                            break;
                        case PanelSizingMode.Fixed:
                        default:
                            width = lastRealPanel.Width;
                            break;
                    }

                    // Splitters and gaps are placed after the panel they follow, so the
                    // left-to-right order is panel, gap, panel.
                    this.PositionChildElement( lastRealPanel, oldChildElements, ref itemRect, width );
                    // Add the space between the panels.
                    this.PositionInterspaceArea( lastRealPanel, oldChildElements, ref itemRect, interPanelSpacing );
					lastRealPanel.SetPanelElement( true );
                }

                #endregion // Need to size up panels
            }

            #endregion //Calculate Panel Rects
            
            #endregion //Calculate UltraStatusPanel rects and add UIElements
        }

        private void PositionInterspaceArea( UltraStatusPanel panel, UIElementsCollection oldChildElements, ref Rectangle rect, int width )
        {
            // The gap is clipped to the space that is left. When nothing is left, the rect is not
            // moved.
            width = Math.Min( width, rect.Width );
            if ( 0 >= width )
                return;

            // A splitter appears only after an adjustable panel and only when the bar allows
            // resizing. Otherwise the gap is left empty and just moves the rect.
            if ( ResizeStyle.None != this.UltraStatusBar.ResizeStyle && null != panel && 
                panel.SizingMode == PanelSizingMode.Adjustable )
            {
                // An existing splitter for this panel is reused, so any state it holds carries
                // over between layouts.
                PanelSplitterUIElement element = this.GetElementFromCollection( oldChildElements, typeof( PanelSplitterUIElement ), 
                    panel ) as PanelSplitterUIElement;

                if ( null == element )
                    element = new PanelSplitterUIElement( this, panel );
                else
                    element.Initialize( panel );

                element.Rect = new Rectangle( rect.X, rect.Y, width, rect.Height );
                this.ChildElements.Add( element );
            }

            // The rect moves past the gap whether or not a splitter was placed.
            rect.Width -= width;
            rect.X += width;
        }

        private UIElement GetElementFromCollection( UIElementsCollection oldChildElements, Type type, object target )
        {
            // With no target there is nothing to match, so a new element is always created.
            if ( null == target )
                return null;
            Type targetType = target.GetType( );

            for ( int i = 0; i < oldChildElements.Count; i++ )
            {
                UIElement element = oldChildElements[i];
                // Matches on exact type and on the element's context for the target's runtime
                // type. A subclass element is not reused.
                if ( null != element && element.GetType( ) == type && element.GetContext( targetType ) == target )
                {
                    // The slot is cleared so an element is handed out at most once per layout
                    // pass, even when a panel is looked up twice.
                    oldChildElements[i] = null;
                    return element;
                }
            }

            return null;
        }

        private void PositionChildElement( UltraStatusPanel panel, UIElementsCollection oldChildElements, ref Rectangle rect, int width )
        {
            // Reuses the panel's element from the previous layout when there is one. Otherwise a
            // new element is created.
            PanelUIElement element = this.GetElementFromCollection( oldChildElements, typeof( PanelUIElement ), 
                panel ) as PanelUIElement;

            if ( null == element )
                element = new PanelUIElement( this, panel );
            else
                element.Initialize( panel );

            // Clipping here keeps the rect width from going negative. Later panels then see a
            // width of 0 and get no element.
            width = Math.Min( width, rect.Width );

            element.Rect = new Rectangle( rect.X, rect.Y, width, rect.Height );
            this.ChildElements.Add( element );
            rect.Width -= width;
            rect.X += width;
        }


        #endregion // PositionChildElements

        #region DrawTheme

		/// <summary>
		/// Draws using the XP theme. Returns true if it did draw.
		/// </summary>
		/// <param name="drawParams"></param>
		/// <returns></returns>
		protected override bool DrawTheme( ref UIElementDrawParams drawParams )
		{
			// The back colour is painted before the themed pane, so it shows wherever the theme
			// draws nothing.
			this.DrawBackColor( ref drawParams );

			// The result tells the framework whether the theme drew anything. If not, the
			// framework uses its normal drawing path.
			return XPThemes.StatusBar.DrawStatusBarItem( ThemedStatusBar.StatusBarItem.Pane, ref drawParams, this.Rect, drawParams.InvalidRect );		
		}

		#endregion // DrawTheme
	}

	/// <summary>
	/// Event handler type for status bar events that pass a <see cref="StatusBarEventArgs"/>.
	/// </summary>
	internal delegate void StatusBarEventHandler( object sender, StatusBarEventArgs e );
    
	/// <summary>
	/// Event handler type for the <see cref="UltraStatusBar.DragResize">DragResize Event</see>.
	/// </summary>
	public delegate void CancelablePanelEventHandler( object sender, CancelablePanelEventArgs e );

	/// <summary>
	/// Enumerations of the direction in which the scrolling marquee panel should scroll.
	/// </summary>
	public enum Direction
	{
		/// <summary>
		/// Scroll left to right.
		/// </summary>
		LeftToRight = 0,
		/// <summary>
		/// Scroll right to left
		/// </summary>
		RightToLeft = 1,
		/// <summary>
		/// Scroll top to bottom
		/// </summary>
		TopToBottom = 2,
		/// <summary>
		/// Scroll bottom to top
		/// </summary>
		BottomToTop = 3
	}

	/// <summary>
	/// Enumerations of the different keys whose state can be displayed.
	/// </summary>
	public enum KeyState
	{
		/// <summary>
		/// The num lock key.
		/// </summary>
		NumLock = 0x90,
		/// <summary>
		/// The caps lock key.
		/// </summary>
		CapsLock = 0x14,
		/// <summary>
		/// The scroll lock key.
		/// </summary>
		ScrollLock = 0x91,
		/// <summary>
		/// The insert key that toggles overtype mode.
		/// </summary>
		InsertMode = 0x2D,
		/// <summary>
		/// CJK Kana lock key
		/// </summary>
		Kana = 0x15
	}

	/// <summary>
	/// Enumeration of the different styles in which a state display pane indicating whether a key is pressed 
	/// can be displayed.
	/// </summary>
	public enum KeyStateDisplayStyle
	{
		/// <summary>
		/// Dim out the pane when the key is off.
		/// </summary>
		Dim = 0,
		Off = 0,
		/// <summary>
		/// Changes the text of the pane to OffText when the key is off and to OnText when the key is on.
		/// </summary>
		ChangeText = 1
	}

	/// <summary>
	/// Enumerations of the different scrolling styles for scrolling marquee progress panels.
	/// </summary>
	public enum MarqueeStyle
	{
		/// <summary>
		/// Scrolls the pane always in one direction.
		/// </summary>
		Scrolling = 0,
		/// <summary>
		/// Scrolls the pane in one direction and then jumps back to the start of the pane
		/// </summary>
		Sliding = 1,
		/// <summary>
		/// Scrolls the pane in one direction and then scrolls back in the opposite direction
		/// until it reaches the starting point. Once it reaches the starting point,
		/// it scrolls back again in the original direction.
		/// </summary>
		Bouncing = 2,
		/// <summary>
		/// Displays the entire text at once by clearing the pane and appending characters to it.
		/// </summary>
		Typing = 3,
		/// <summary>
		/// Flashes on and off.
		/// </summary>
		Flashing = 4
	}

	/// <summary>
	/// Event handler type for the <see cref="UltraStatusBar.PanelClick">PanelClick</see>,
	/// <see cref="UltraStatusBar.ButtonClick">ButtonClick</see>, and
	///  <see cref="UltraStatusBar.DoubleClick">DoubleClick</see> events.
	/// </summary>
	public delegate void PanelClickEventHandler( object sender, PanelClickEventArgs e );

	/// <summary>
	/// Generic event handler delegate used by all the events of the UltraStatusBar for events,
	/// which pass as parameter, an instance of <see cref="PanelEventArgs">PanelEventArgs</see>.
	/// </summary>
	public delegate void PanelEventHandler( object sender, PanelEventArgs e );

	/// <summary>
	/// Enumerations of the different sizing modes that may be applied to panels.
	/// </summary>
	public enum PanelSizingMode
	{
		/// <summary>
		/// The size of the panel remains the same throughout.
		/// </summary>
		Fixed = 0,
		/// <summary>
		/// The size of the panel adjusts when the panel's contents are changed.
		/// </summary>
		Automatic = 1,
		/// <summary>
		/// The user is allowed to resize the panel by dragging the resizing splitter that is displayed
		/// between panels.
		/// </summary>
		Adjustable = 2,
		/// <summary>
		/// The panel fills up the extra space in the status bar area. If there are more than one
		/// panels in the status bar area with this style then the extra space is divided equally
		/// amongst all the spring panels.
		/// </summary>
		Spring = 3
	}

	/// <summary>
	/// Enumerations of the different stylesavailable for a status bar panel.
	/// </summary>
	public enum PanelStyle
	{
		/// <summary>
		/// Displays the status text provided by the host application.
		/// </summary>
		AutoStatusText = 0,
		/// <summary>
		/// Displays a button onto the panel on which text, image and tool tip can be displayed.
		/// When the button is clicked by the user a <see cref="UltraStatusBar.ButtonClick">
		/// ButtonClick</see> event is fired.
		/// </summary>
		Button = 1,
		/// <summary>
		/// Displays the character position of the cursor in the current document.
		/// </summary>
		CharacterPosition = 2,
		/// <summary>
		/// Displays the cursor position in the current document. For example, in Microsoft Word it displays
		/// the page, line and column information, and in Microsoft Excel it displays the active cell.
		/// </summary>
		CursorPosition = 3,
		/// <summary>
		/// Displays a control within the panel. The control can be provided via the
		/// <see cref="UltraStatusPanel.Control">Control</see> property.
		/// </summary>
		ControlContainer = 4,
		/// <summary>
		/// Displays the current date. The format of the date is be provided via the
		/// <see cref="UltraStatusBar.DateTimeFormat">DateTimeFormat</see> property.
		/// </summary>
		Date = 5,
		/// <summary>
		/// Displays an indicator that renders the state of NumLock, CapsLock, Scroll Lock, Insert Mode or Kana.
		/// The state can be indicated by means of dimming/non-dimming the indicator pane or changing its text.
		/// The key whose state is to be displayed is determined by the value of the
		/// <see cref="UltraStatusPanel.Key">Key</see> property of the panel.
		/// </summary>
		KeyState = 6,
		/// <summary>
		/// Uses a <see cref="Marquee">Marquee</see> control to display scrolling/marquee text. The properties
		/// of the marquee control like scroll behavior, direction and text speed can be provided via the
		/// <see cref="UltraStatusPanel.MarqueeInfo">MarqueeInfo</see> property of the panel.
		/// </summary>
		Marquee = 7, 
		/// <summary>
		/// Displays the list of MDI children.
		/// </summary>
		MDIList = 8,
		/// <summary>
		/// Displays a progress bar indicator within the panel. The progress bar can take on values between
		/// the minimum and the maximum value. The properties of the progress bar indicator may be obtained by
		/// the <see cref="UltraStatusPanel.ProgressBarInfo">ProgressBarInfo</see> property.
		/// </summary>
		Progress = 9,
		ProgressBar = 9,
		/// <summary>
		/// Displays a button that may be toggled.
		/// </summary>
		StateButton = 10,
		/// <summary>
		/// Display a text within a panel.
		/// </summary>
		Text = 11,
		/// <summary>
		/// Displays the current time. The format of the time can be provided via the
		/// <see cref="UltraStatusBar.DateTimeFormat">DateTimeFormat</see> property.
		/// </summary>
		Time = 12
	}

	/// <summary>
	/// Enumerations of the different ways in which the statusbar can resize the panels.
	/// </summary>
	public enum ResizeStyle
	{
		/// <summary>
		/// The panels area is not resized by the user.
		/// </summary>
		None = 0,
		/// <summary>
		/// The panels area is resized immediately by the user.
		/// </summary>
		Immediate = 1,
		/// <summary>
		/// The panels area is resized by the user with the actual panel area being resixed when
		/// the user releases the mouse.
		/// </summary>
		Deferred = 2
	}

    #region StatusBarEventIds enum (UWA369)
    /// <summary>
    /// Enumeration of different groups of event ids.
    /// </summary>
    public enum StatusBarEventGroups
    {
        /// <summary>
        /// All events.
        /// </summary>
        AllEvents = 0,
        /// <summary>
        /// Before events.
        /// </summary>
        BeforeEvents = 1,
        /// <summary>
        /// After events.
        /// </summary>
        AfterEvents = 2,
    }

    /// <summary>
    /// Enumeration of all the event ids of the UltraStatusBar events.
    /// </summary>
    public enum StatusBarEventIds
    {
        /// <summary>
        /// Mouse enters an element.
        /// </summary>
        MouseEnterElement,
        /// <summary>
        /// Mouse leaves an element.
        /// </summary>
        MouseLeaveElement,
        /// <summary>
        /// Before auto sizing a panel.
        /// </summary>
        BeforeAutoSizePanel,
        /// <summary>
        /// After auto sizing a panel.
        /// </summary>
        AfterAutoSizePanel,
        /// <summary>
        /// Before displaying character position dialog.
        /// </summary>
        BeforeDisplayCharacterPositionDialog,
        /// <summary>
        /// Character position dialog has been displayed.
        /// </summary>
        AfterDisplayCharacterPositionDialog,
        /// <summary>
        /// Panel has been double clicked.
        /// </summary>
        PanelDoubleClick,
        /// <summary>
        /// Button has been clicked.
        /// </summary>
        ButtonClick,
        /// <summary>
        /// The ultra statusbar has been resized.
        /// </summary>
        AfterDragResize,
        /// <summary>
        /// Ultra statusbar is about to get resized.
        /// </summary>
        BeforeDragResize,
        /// <summary>
        /// Before dragging size grip.
        /// </summary>
        BeforeDragSizeGrip,
        /// <summary>
        /// Before panel click.
        /// </summary>
        PanelClick,
    }
    #endregion // StatusBarEventIds enum (UWA369)

    #region StatusBarPropertyIds enum (UWA369)
    /// <summary>
    /// Enumeration of ids for different settings.
    /// </summary>
    public enum StatusBarPropertyIds
    {
        /// <summary>
        /// Appearance.
        /// </summary>
        Appearance,
        /// <summary>
        /// Border style.
        /// </summary>
        BorderStyle,
        /// <summary>
        /// Border style for a panel.
        /// </summary>
        BorderStylePanel,
        /// <summary>
        /// Displayed text.
        /// </summary>
        Text,
        /// <summary>
        /// Panel appearance.
        /// </summary>
        PanelAppearance,
        /// <summary>
        /// Resize style.
        /// </summary>
        ResizeStyle,
        /// <summary>
        /// Whether a panel can be visible.
        /// </summary>
        PanelsVisible,
        /// <summary>
        /// Whether a size grip is visible.
        /// </summary>
        SizeGripVisible,
        /// <summary>
        /// Style of a button.
        /// </summary>
        ButtonStyle,
        /// <summary>
        /// Collection of all  panels.
        /// </summary>
        Panels,
        /// <summary>
        /// The panel.
        /// </summary>
        Panel,
        /// <summary>
        /// Width of a panel.
        /// </summary>
        Width,
        /// <summary>
        /// Minimum width of a panel.
        /// </summary>
        MinWidth,
        /// <summary>
        /// Tool tip text associated with an element.
        /// </summary>
        ToolTipText,
        /// <summary>
        /// Style of a panel.
        /// </summary>
        Style,
        /// <summary>
        /// Control assciated with a panel.
        /// </summary>
        Control,
        /// <summary>
        /// Whether something is enabled.
        /// </summary>
        Enabled,
        /// <summary>
        /// Whether something is visible.
        /// </summary>
        Visible,
        /// <summary>
        /// Sizing mode of a panel.
        /// </summary>
        SizingMode,
        /// <summary>
        /// Image List from which to get images.
        /// </summary>
        ImageList,
        ///<summary>
        /// Date time format.
        /// </summary>
        DateTimeFormat,
        /// <summary>
        /// Whether to scale images.
        /// </summary>
        ScaleImages,
        /// <summary>
        /// Whether to marquee style.
        /// </summary>
        MarqueeStyle,
        /// <summary>
        /// Scroll direction.
        /// </summary>
        Direction,
        /// <summary>
        /// Scroll amount.
        /// </summary>
        ScrollAmount,
        /// <summary>
        /// Delay after which to scroll.
        /// </summary>
        Delay,
        /// <summary>
        /// Space between panels.
        /// </summary>
        InterPanelSpacing,
        /// <summary>
        /// Size of the scaled image.
        /// </summary>
        ScaledImageSize,
        /// <summary>
        /// Progress bar info.
        /// </summary>
        ProgressBarInfo,
        /// <summary>
        /// Cursor position format.
        /// </summary>
        CursorPositionFormat,
        /// <summary>
        /// Character position format.
        /// </summary>
        CharacterPositionFormat,
        /// <summary>
        /// Left edge of something.
        /// </summary>
        Left,
        /// <summary>
        /// Right edge of something.
        /// </summary>
        Right,
        /// <summary>
        /// Top edge of something.
        /// </summary>
        Top,
        /// <summary>
        /// Bottom edge of something.
        /// </summary>
        Bottom,
        /// <summary>
        /// Padding.
        /// </summary>
        Padding,
        /// <summary>
        /// Key for something like a panel.
        /// </summary>
        Key,
        /// <summary>
        /// The text to display when the a toggling button is toggled on.
        /// </summary>
        OnText,
        /// <summary>
        /// The text to display when the a toggling button is toggled off.
        /// </summary>
        OffText,
        /// <summary>
        /// Key state display style.
        /// </summary>
        DisplayStyle,
        /// <summary>
        /// Key state info of a panel.
        /// </summary>
        KeyStateInfo,
        /// <summary>
        /// Whether to show tool tips.
        /// </summary>
        ShowToolTips,
        /// <summary>
        /// Index of an item in a collection.
        /// </summary>
        Index,
        /// <summary>
        /// Checked status of a state button.
        /// </summary>
        Checked,
        /// <summary>
        /// Key state toggle status.
        /// </summary>
        KeyStateToggled,
        /// <summary>
        /// Appearances collection.
        /// </summary>
        Appearances,
        /// <summary>
        /// Image transparent color.
        /// </summary>
        ImageTransparentColor,
		/// <summary>
		/// UseMnemonic
		/// </summary>
		UseMnemonic,
		/// <summary>
		/// Indicates wrapping of text
		/// </summary>
		WrapText,
		/// <summary>
		/// FormatInfo Property
		/// </summary>
		FormatInfo,
    }
    #endregion // StatusBarPropertyIds enum (UWA369)
}
