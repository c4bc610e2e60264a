namespace Infragistics.Win.UltraWinListBar
{
	#region Using directives
	
	using System;
	using System.Drawing;
	
	using System.Windows.Forms;

	using Infragistics.Shared;
	
	using Infragistics.Win;

	#endregion //Using directives
	
    /// <summary>
    /// The ui element for the <see cref="Item"/> object.
    /// </summary>
    /// <remarks>
    /// <p class="body">This class encapsulates the render logic of the <see cref="Item"/> object, displays the text and a image</p>
    /// </remarks>
	public class ItemUIElement : ButtonUIElementBase
	{  		
		#region Contants
		
		// Item offsets and length
		private const int IMG_OFFSET_X		= 2;
		private const int IMG_OFFSET_Y		= 7;
		private const int SMALL_ITEM_LENGTH = 32;
		private	const int LARGE_ITEM_WIDTH = 80;
		private const int IMG_SIZE			= 16; // size of the image
		private const int TEXT_OFFSET_X		= 4;
		private const int TEXT_OFFSET_Y		= 6;
		private const int SMALL_IMG_OFFSET_X		= 2;

		#endregion //Constants

		#region Private Members

		private ItemTextUIElement	itemTextUIElement;
		private ItemImageUIElement	itemImgUIElement;
		#endregion //Private Members
		
		#region Constructor
		/// <summary>
		/// Constructor for the ItemUIElement
		/// </summary>
		/// <param name="parent">Specifies the Parent UiElement to the ItemUIElement created</param>
		/// <param name="item"> Specifies the Item object the ItemUIElement  will be rendered from.</param>
		public ItemUIElement( UIElement parent, Item item ) : base( parent ) 
		{
			this.PrimaryContext = item;
			
			this.itemImgUIElement  = new ItemImageUIElement( this, item.GetDisplayImage() ); 
			
			this.ChildElements.Add( this.itemImgUIElement );

			this.itemTextUIElement = new ItemTextUIElement( this, item.Text );

			this.ChildElements.Add( this.itemTextUIElement ); 
		}
		#endregion

		#region InitAppearance
		/// <summary>
		/// Called by the base UIElement class to initialize the appearance when an element
		/// requests a resolved version of its appearance.
		/// </summary>
		/// <param name="appearance">The appearance being resolved.</param>
		/// <param name="requestedProps">Indicates the requested properties that need to be resolved.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// Despite the names, borderDown means the mouse is pressed and mouseDown means the
			// mouse is over the element.
			bool borderDown = ( this.ButtonState & UIElementButtonState.MouseDown ) == UIElementButtonState.MouseDown;
			bool mouseDown = ( this.ButtonState & UIElementButtonState.MouseOver ) == UIElementButtonState.MouseOver;
				
			// The item counts as hit only while it is pressed and the mouse is still over it; in
			// every other state both flags are cleared.
			if (((this.ButtonState & UIElementButtonState.MouseDown)	== UIElementButtonState.MouseDown) 
				&& ((this.ButtonState & UIElementButtonState.MouseOver) == UIElementButtonState.MouseOver))
			{
				this.Item.MouseInItemImage = true;
				this.Item.MouseInItemText = true;
			}
			else
			{
				this.Item.MouseInItemImage = false;
				this.Item.MouseInItemText = false;
			}

			if ( this.ControlElement.UltraControl.IsFlatMode )
			{												
				if ( borderDown || mouseDown )
				{
					appearance.BorderColor3DBase = XPItemColor.HighlightBorder;
					// Clearing a flag marks that property as resolved, so the item's own
					// appearance below cannot override the flat-mode colours.
					requestedProps &= ~AppearancePropFlags.BorderColor3DBase;

					if ( borderDown && mouseDown )
					{
						appearance.BackColor = XPItemColor.HighlightMouseDown;
						requestedProps &= ~AppearancePropFlags.BackColor;
					}
						
					else if ( mouseDown || borderDown )
					{
						appearance.BackColor = XPItemColor.HighlightMouseOver;
						requestedProps &= ~AppearancePropFlags.BackColor;
					}
				}
				
			}

			this.Item.ResolveAppearance( ref appearance, ref requestedProps );
		}
		#endregion //InitAppearance

		#region Item

		/// <summary>
		/// <see cref="Item"/> object associated with this UIElement.
		/// </summary>
		public Item Item
		{
			get
			{
				return (Item) this.GetContext ( typeof( Item ) );
			}
		}
		#endregion //Item

		#region PositionChildElements
        /// <summary>
        /// Positions the child elements
        /// </summary>
		protected override void PositionChildElements()
		{
			// The two cached elements are put back each time, so the layout methods can always
			// extract them from the child list.
			if ( this.childElementsCollection != null )
				this.ChildElements.Clear();

			this.ChildElements.Add( this.itemImgUIElement );
			this.ChildElements.Add( this.itemTextUIElement );


			if ( this.Item.Group.Style == Style.LargeIcons )
			{
				this.itemTextUIElement.MultiLine = true;
			}
			else
			{
				this.itemTextUIElement.MultiLine = false;
			}
		}
		#endregion //PositionChildElements

		#region ClipChildren

		// Override ClipChildren to return true
		// This is to deal with text that is
		// too long to fit within the item
		//
		/// <summary>
		/// Indicates whether this UIElement will clip any child elements placed within its bounds.
		/// </summary>
		protected override bool ClipChildren
		{
			get
			{
				return true;
			}
		}
		#endregion // ClipChildren

		#region Cursor

		/// <summary>
		/// The cursor for the element.
		/// </summary>
		public override Cursor Cursor
		{
			get
			{
				AppearanceData resolvedAppearance = new AppearanceData();
				
				AppearancePropFlags flags = AppearancePropFlags.Cursor;
				
				this.Item.ResolveAppearance( ref resolvedAppearance, ref flags );

				return resolvedAppearance.Cursor;
			}
		}
		#endregion //Cursor

		#region DrawBackColor

		/// <summary>
		/// Overriden. Does not paint a background for the element.
		/// </summary>
		/// <param name="drawParams">Parameters including Graphics context that should be used to do the drawing.</param>
		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
		}
		#endregion // DrawBackColor

		#region DrawImageBackground

		/// <summary>
		/// Overriden. Does not draw an image background for the element.
		/// </summary>
		/// <param name="drawParams">Parameters including Graphics context that should be used to do the drawing.</param>
		protected override void DrawImageBackground(ref UIElementDrawParams drawParams)
		{
		}
		#endregion // DrawImageBackground

		#region GetItemBounds

		/// <summary>
		/// Measures the item without changing its Rect. SetItemBounds does the same layout and also
		/// stores the result.
		/// </summary>
		internal Rectangle GetItemBounds(bool largeIcon, bool caller, Rectangle parentRect)
		{
			if (largeIcon)
				return CalculateItemSizeAndPositionLg ( caller, parentRect, false );
			
			return CalculateItemSizeAndPositionSm ( caller, parentRect, false );
		}
		#endregion //GetItemBounds

		#region SetItemBounds

		internal Rectangle SetItemBounds(bool largeIcon, bool caller, Rectangle parentRect)
		{
			if (largeIcon)
				return CalculateItemSizeAndPositionLg ( caller, parentRect, true );
			
			return CalculateItemSizeAndPositionSm ( caller, parentRect, true );
		}
		#endregion //SetItemBounds

		#region CalculateItemSizeAndPositionLg

		private Rectangle CalculateItemSizeAndPositionLg(bool caller, Rectangle parentRect, bool setRect )
		{
			ItemImageUIElement		itemImgUIElement  = null;
			ItemTextUIElement		itemTextUIElement = null;
			
			int textHeight, textWidth;

            Rectangle rect;

            AppearanceData appearance = new AppearanceData();
            AppearancePropFlags requestedProps =
                AppearancePropFlags.Image |
                AppearancePropFlags.FontData;


			this.Item.ResolveAppearance( ref appearance, ref requestedProps );

			Font font = this.Item.Group.Control.Font;

			Font fontCreatedFromAppearance = null;

			if ( appearance.HasFontData )
			{
				fontCreatedFromAppearance = appearance.CreateFont( font );
													
				if ( null != fontCreatedFromAppearance )
					font = fontCreatedFromAppearance;
			}

			// This is the default single-line height, which is replaced by the measured height in
			// the caller branch.
			textHeight = font.Height + 1;

			// Get the element from the cache 
			itemTextUIElement = (ItemTextUIElement) UIElement.ExtractExistingElement( this.childElementsCollection, typeof( ItemTextUIElement ), false );
			
			itemTextUIElement.Text = this.Item.Text;

			// Get the element from the cache 
			itemImgUIElement = (ItemImageUIElement)UIElement.ExtractExistingElement( this.childElementsCollection, typeof(ItemImageUIElement), false );
			itemImgUIElement.Image = this.Item.GetDisplayImage();
			
			Graphics graphics = DrawUtility.CreateReferenceGraphics( this.Item.Group.Control );

			// Text is measured wrapped to the parent width. The font from the appearance is
			// disposed straight after measuring, because only this size is kept.
			Size size = Size.Ceiling( graphics.MeasureString( this.Item.Text, font, parentRect.Width) );

			graphics.Dispose();

			// releases the reference to the font

			if (null != fontCreatedFromAppearance)
				fontCreatedFromAppearance.Dispose();

			if ( caller )
			{
				itemTextUIElement.MultiLine = true;
				textHeight = size.Height + 1;
											
				textWidth = size.Width;
				
				//Calculate where the large icon will be positioned.
				itemImgUIElement.Rect = new Rectangle(parentRect.Left + (parentRect.Width / 2) - IMG_SIZE - IMG_OFFSET_X, parentRect.Top + IMG_OFFSET_Y, 36, 36);
					
				// Add in some additional padding to the width
				textWidth += TEXT_OFFSET_X;

				// This x includes parentRect.Left, like the image.
				int x = parentRect.Left + ( parentRect.Width / 2 ) - ( textWidth / 2 );
					
				itemTextUIElement.Rect = new Rectangle(x,
					itemImgUIElement.Rect.Bottom, 
					textWidth,
					textHeight);
			}
			else
			{
				itemImgUIElement.Rect = new Rectangle(parentRect.Left + 6, parentRect.Top + 4, IMG_SIZE, IMG_SIZE);

				itemTextUIElement.MultiLine = false;

				int availableWidth = parentRect.Right - (itemImgUIElement.Rect.Right + 2);
				// Text is at most 6 wider than measured and at most 2 short of the right edge. For
				// example, an available width of 50 and a measured width of 30 give 36.
				textWidth = Math.Min(availableWidth - 2, size.Width + 6);

				itemTextUIElement.Rect = new Rectangle(itemImgUIElement.Rect.Right + 2, itemImgUIElement.Rect.Top, textWidth, textHeight);
			}
				
			rect = new Rectangle(parentRect.Left, 
				parentRect.Top, 
				parentRect.Width, 
				Math.Max(itemTextUIElement.Rect.Bottom, itemImgUIElement.Rect.Bottom) - parentRect.Top); 

            if (setRect)
                this.Rect = rect;

            return rect;
		}
		#endregion //CalculateItemSizeAndPositionLg

		#region CalculateItemSizeAndPositionSm

		private Rectangle CalculateItemSizeAndPositionSm(bool caller, Rectangle parentRect, bool setRect )
		{
			ItemImageUIElement		itemImgUIElement  = null;
			ItemTextUIElement		itemTextUIElement = null;
			
			int textHeight = 0, textWidth = 0;
			
            Rectangle rect;

			AppearanceData appearance				= new AppearanceData();
			AppearancePropFlags requestedProps		= AppearancePropFlags.Image |
												  AppearancePropFlags.FontData;


			this.Item.ResolveAppearance ( ref appearance, ref requestedProps );

			Font font = this.Item.Group.Control.Font;

			Font fontCreatedFromAppearance = null;

			if ( appearance.HasFontData )
			{
				fontCreatedFromAppearance = appearance.CreateFont( font );
													
				if ( null != fontCreatedFromAppearance )
					font = fontCreatedFromAppearance;
			}

			textHeight = font.Height + 1;

			Graphics graphics = DrawUtility.CreateReferenceGraphics( this.Item.Group.Control );

			// Ideally, we'd want to measure the text, but not wrap it.
			// 
			int width = caller ? LARGE_ITEM_WIDTH : parentRect.Width;
			// Measuring against the fixed large width keeps the caller layout independent of the
			// parent width.
			Size size = Size.Ceiling( graphics.MeasureString( this.Item.Text, font, width) );
				
			graphics.Dispose();

			// releases the resources associated with the font
			if (null != fontCreatedFromAppearance)
				fontCreatedFromAppearance.Dispose();

			if (caller)
			{
				// Get the element from the cache 
				itemImgUIElement = (ItemImageUIElement) UIElement.ExtractExistingElement ( this.childElementsCollection, typeof( ItemImageUIElement ), false );
				itemImgUIElement.Image = this.Item.GetDisplayImage();
				itemImgUIElement.Rect  = new Rectangle(parentRect.Left + (LARGE_ITEM_WIDTH / 2) - IMG_SIZE - IMG_OFFSET_X, parentRect.Top + (parentRect.Height / 2) - IMG_SIZE, 36, 36);

				// Get the element from the cache 
				itemTextUIElement = (ItemTextUIElement) UIElement.ExtractExistingElement ( this.childElementsCollection, typeof( ItemTextUIElement ), false );
				itemTextUIElement.MultiLine = true;
				itemTextUIElement.Text = this.Item.Text;

				// Text is clipped so it never extends below the parent's bottom edge.
				textHeight = Math.Min(size.Height, parentRect.Bottom - itemImgUIElement.Rect.Bottom);
				
				textWidth = size.Width;

				int x = ( LARGE_ITEM_WIDTH / 2 ) - ( textWidth / 2 );

				itemTextUIElement.Rect = new Rectangle(parentRect.Left + x, itemImgUIElement.Rect.Bottom, textWidth, textHeight);
				
				// Width is at least 80 (LARGE_ITEM_WIDTH) and grows to fit wider text.
				rect = new Rectangle(parentRect.Left, parentRect.Top, Math.Max(textWidth, 80), parentRect.Height);
			}
			else
			{
				// Get the element from the cache 
				itemImgUIElement = (ItemImageUIElement)UIElement.ExtractExistingElement( this.childElementsCollection, typeof(ItemImageUIElement), false );
				itemImgUIElement.Image = this.Item.GetDisplayImage();
				itemImgUIElement.Rect  = new Rectangle(parentRect.Left + 6, parentRect.Top + 4, IMG_SIZE, IMG_SIZE);
				
				// Get the element from the cache 
				itemTextUIElement = (ItemTextUIElement) UIElement.ExtractExistingElement ( this.childElementsCollection, typeof( ItemTextUIElement ), false );
				itemTextUIElement.MultiLine = false;

				itemTextUIElement.Text = this.Item.Text;

				int x = 0;
				x = itemImgUIElement.Rect.Right + 2;

				int availableWidth = parentRect.Right - (itemImgUIElement.Rect.Right + 2);
				textWidth = Math.Min(availableWidth - 2, size.Width + 6);

				itemTextUIElement.Rect = new Rectangle(x, itemImgUIElement.Rect.Top, textWidth, textHeight);
				
				rect = new Rectangle(parentRect.Left, parentRect.Top, (itemTextUIElement.Rect.Right - parentRect.Left), Math.Max(itemTextUIElement.Rect.Bottom - parentRect.Top, itemImgUIElement.Rect.Bottom - parentRect.Top)); 
			}

			if (setRect)
				this.Rect = rect;

            return rect;
		}
		#endregion

		// Overrode OnMouseDown to bring up context menus
		#region OnMouseDown
		/// <summary>
		/// Shows the item's context menu on a right click.
		/// </summary>
		/// <param name="e">The mouse event arguments.</param>
		/// <param name="adjustableArea">Indicates whether the mouse is over an adjustable area.</param>
		/// <param name="captureMouseForElement">The element that captures the mouse.</param>
		/// <returns>False when the context menu was shown.</returns>
		protected override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			#region Context Menus

			UltraListBar listBar = this.Control as UltraListBar;
			if (listBar != null && listBar.IsDesignMode == false)
			{
				if (listBar.ShowContextMenus == true)
				{
					if (e.Button == MouseButtons.Right)
					{
						// A right click shows the menu and returns false instead of the base
						// result, so the base press handling does not run. This never happens in
						// design mode.
						listBar.GetItemContextMenu(this.Item).Show(this.Control, new Point(e.X, e.Y));
						return false;
					}
				}
			}
			#endregion
			return base.OnMouseDown(e, adjustableArea, ref captureMouseForElement);
		}

		#endregion // OnMouseDown
	
		#region ItemElementFromPoint
        
		private bool ItemElementFromPoint(Point point)
		{			
            if ( (this.itemImgUIElement != null && this.itemImgUIElement.ClipRect.Contains(point))
                || (this.itemTextUIElement != null && this.itemTextUIElement.ClipRect.Contains(point)) )
                return true;

            return false;
		}
		#endregion //ItemElementFromPoint
                
		#region ButtonStyle

		/// <summary>
		/// The button style of the element.
		/// </summary>
		public override Infragistics.Win.UIElementButtonStyle ButtonStyle
		{
			get
			{
				return UIElementButtonStyle.PopupSoftBorderless;
			}
		}

		#endregion ButtonStyle

		#region OnMouseUp
		// We have to override this because the ListBar handles mouse selection
		/// <summary>
		/// Notifies the list bar that the item was selected.
		/// </summary>
		/// <param name="e">The mouse event arguments.</param>
		/// <returns>False when the control was disposed.</returns>
		protected override bool OnMouseUp(MouseEventArgs e)
		{
			if ((this.ButtonState & UIElementButtonState.MouseDown) == UIElementButtonState.MouseDown &&
				(this.ButtonState & UIElementButtonState.MouseOver) == UIElementButtonState.MouseOver)
			{
				((UltraListBar)this.Control).NotifyItemSelected(this.Item);
				// Selection handlers may dispose the control, and calling the base afterwards
				// would touch a disposed control.
				if (this.Control.IsDisposed)
					return false;
			}

			return base.OnMouseUp(e);
		}

		#endregion OnMouseUp

		#region Contains

		// To account for empty space after the text element, only the image and
		// text elements are considered.
		// 
		/// <summary>
		/// Returns true if the specified point is contained within this ui element.
		/// </summary>
		/// <param name="point">The point to test.</param>
		/// <returns>True if the point is over the image or the text of the item.</returns>		
		public override bool Contains( Point point )
		{
			// Only the image and text clip rects count, so clicks in the empty space of the item
			// miss it.
			return this.ItemElementFromPoint( point );
		}
		#endregion // Contains

		#region IsButtonStyleMouseActive

		/// <summary>
		/// Overriden. Returns true to specify that the ui element will get mouse events even if its buttonstyle prop is set to disabled.
		/// </summary>
		protected override bool IsButtonStyleMouseActive
		{
			get { return true; }
		}

		#endregion // IsButtonStyleMouseActive
    }
}
