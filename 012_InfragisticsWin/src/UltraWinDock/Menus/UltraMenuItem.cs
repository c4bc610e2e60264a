using System;
using System.Windows.Forms;
using System.Drawing;
using System.ComponentModel;
using System.Drawing.Design;
using System.Drawing.Imaging;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinDock.Menus
{
	/// <summary>
	/// Derived from MenuItem to expose the Menu object used by UltraContextMenuManager
	/// and to provide custom painting
	/// </summary>
	[ToolboxItem( false )]
	public class UltraMenuItem : MenuItem
	{
		private AppearanceHolder	menuItemAppearanceHolder		= null;
		private AppearanceHolder	checkedAppearanceHolder			= null;
		private AppearanceHolder	selectedAppearanceHolder		= null;

		private SubObjectPropChangeEventHandler spcHandler = null;

        private object tag = null;

		/// <summary>
		/// Class constructor for UltraMenuItem.
		/// </summary>
		public UltraMenuItem() : base()
		{
			// Custom measuring and drawing in OnMeasureItem and OnDrawItem run only for
			// owner-drawn items, so every constructor sets this.
			base.OwnerDraw = true;
		}

		/// <summary>
		/// Constructor for UltraMenuItem.
		/// </summary>
		/// <param name="mergeType">Merge style</param>
		/// <param name="mergeOrder">Merge order</param>
		/// <param name="shortcut">Shortcut</param>
		/// <param name="text">Text for display</param>
		/// <param name="onClick">Custom onClick handler</param>
		/// <param name="onPopup">Custom onPopup handler</param>
		/// <param name="onSelect">Custom onSelect handler</param>
		/// <param name="items">MenuItems</param>
		public UltraMenuItem( MenuMerge mergeType,int mergeOrder,
			Shortcut shortcut,string text, EventHandler onClick, EventHandler onPopup, EventHandler onSelect, MenuItem[] items)
			: base(mergeType, mergeOrder, shortcut, text, onClick, onPopup, onSelect, items) 
		{
			base.OwnerDraw = true;
		}
	        
		/// <summary>
		/// Constructor for UltraMenuItem.
		/// </summary>
		/// <param name="text">Text label for the menu item</param>
		public UltraMenuItem(string text) : base(text)
		{
			base.OwnerDraw = true;
		}

		/// <summary>
		/// Constructor for UltraMenuItem.
		/// </summary>
		/// <param name="text">Text label for the menu item</param>
		/// <param name="onClick">Click eventhandler</param>
		public UltraMenuItem(string text, EventHandler onClick) : base(text, onClick)
		{
			base.OwnerDraw = true;
		}

		/// <summary>
		/// Constructor for UltraMenuItem.
		/// </summary>
		/// <param name="text">Text label for the menu item</param>
		/// <param name="onClick">Click eventhandler</param>
		/// <param name="shortcut">Shortcut key</param>
		public UltraMenuItem(string text, EventHandler onClick, Shortcut shortcut) : base(text, onClick, shortcut)
		{
			base.OwnerDraw = true;
		}

		/// <summary>
		/// Constructor for UltraMenuItem.
		/// </summary>
		/// <param name="text">Text label for the menu item</param>
		/// <param name="items">Array of menu items</param>
		public UltraMenuItem(string text, MenuItem[] items) : base(text, items)
		{
			base.OwnerDraw = true;
		}

		/// <summary>
		/// Create a copy of the item.
		/// </summary>
		/// <returns>A new UltraMenuItem with the same properties</returns>
		public override MenuItem CloneMenu()
		{
			UltraMenuItem newItem = new UltraMenuItem();
			// Uses the parameterless constructor so the copy is owner-drawn as well before copying
			// properties across.
			newItem.CloneMenu(this);
			return newItem;
		}

		/// <summary>
		/// Dispose the menu item and free resources
		/// </summary>
		/// <param name="disposing">true to release both managed and unmanaged resources; false to release only unmanaged resources.</param>
		protected override void Dispose(bool disposing)
		{
			base.Dispose(disposing);
		}

		#region UltraMenuItem OnDrawItem and OnMeasureItem

		/// <summary>
		/// Called when the items' size is needed.
		/// </summary>
		/// <param name="e">Provides data for the MeasureItem event.</param>
		protected override void OnMeasureItem(MeasureItemEventArgs e)
		{
			base.OnMeasureItem (e);
			// Derived classes can turn off custom drawing; the sizes from the base measure call
			// are then left unchanged.
			if (!this.DrawMenuItem)
				return;

			Size size;

			MenuStyle style = this.Style;
			size = this.GetXPItemSize(e, this.IsBottomItem(e.Index));

			e.ItemHeight = size.Height;
			e.ItemWidth = size.Width;
		}

		/// <summary>
		/// Called when the item needs to be drawn.
		/// </summary>
		/// <param name="e">Information about what to draw and where to draw it.</param>
		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			base.OnDrawItem (e);
			if (!this.DrawMenuItem)
				return;

			MenuStyle style = this.Style;
			this.DrawXPItem(e, this.IsBottomItem(e.Index));
		}
		#endregion //UltraMenuItem OnDrawItem and OnMeasureItem

		#region MenuItem Appearance properties

		/// <summary>
		/// The Appearance of the menu item.
		/// </summary>
		[CategoryLocalizedAttribute("LC_Appearance")]
		[DescriptionLocalizedAttribute("LD_UltraMenuItem_P_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public AppearanceBase Appearance 
		{
			get
			{
				if (this.menuItemAppearanceHolder == null)
				{
					this.menuItemAppearanceHolder = new AppearanceHolder();
					this.menuItemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				// The collection is reassigned on every access because the owning manager can
				// change as the item moves between menus; outside a manager it becomes null.
				this.menuItemAppearanceHolder.Collection = this.Appearances;
				return this.menuItemAppearanceHolder.Appearance;
			}

			set
			{
				// Assigns only when the holder is missing, empty, or given a different appearance,
				// so reassigning the current one does not raise change notifications.
				if (this.menuItemAppearanceHolder == null || !this.menuItemAppearanceHolder.HasAppearance
					|| value != this.menuItemAppearanceHolder.Appearance)
				{
					if (this.menuItemAppearanceHolder == null)
					{
						this.menuItemAppearanceHolder = new AppearanceHolder();
						this.menuItemAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
					this.menuItemAppearanceHolder.Collection = this.Appearances;
					this.menuItemAppearanceHolder.Appearance = value;
				}
			}
		}
            
		/// <summary>
		/// Returns true if a Appearance has been assigned.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance
		{
			get
			{
				return (null != this.menuItemAppearanceHolder && this.menuItemAppearanceHolder.HasAppearance);
			}
		}
		
		/// <summary>
		/// Check the holder
		/// </summary>
		/// <returns>True if the holder should be serialized</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeAppearance()
		{
			return (this.HasAppearance && this.menuItemAppearanceHolder.ShouldSerialize());
		}
		
		/// <summary>
		/// Resets the holder
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			if (this.HasAppearance)
				this.menuItemAppearanceHolder.Reset();
		}

		/// <summary>
		/// The Appearance associated with the menu item when the Checked property is true
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[CategoryLocalizedAttribute("LC_Appearance")]
		[DescriptionLocalizedAttribute("LD_UltraMenuItem_P_CheckedAppearance")]
		public AppearanceBase CheckedAppearance
		{
			get
			{
				if (this.checkedAppearanceHolder == null)
				{
					this.checkedAppearanceHolder = new AppearanceHolder();
					this.checkedAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				this.checkedAppearanceHolder.Collection = this.Appearances;
				return this.checkedAppearanceHolder.Appearance;
			}

			set
			{
				if (this.checkedAppearanceHolder == null || !this.checkedAppearanceHolder.HasAppearance
					|| value != this.checkedAppearanceHolder.Appearance)
				{
					if (this.checkedAppearanceHolder == null)
					{
						this.checkedAppearanceHolder = new AppearanceHolder();
						this.checkedAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
					this.checkedAppearanceHolder.Collection = this.Appearances;
					this.checkedAppearanceHolder.Appearance = value;
				}
			}
		}
            
		/// <summary>
		/// Returns true if a CheckedAppearance has been assigned.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasCheckedAppearance
		{
			get
			{
				return (null != this.checkedAppearanceHolder && this.checkedAppearanceHolder.HasAppearance);
			}
		}
		
		/// <summary>
		/// Check the holder
		/// </summary>
		/// <returns>True if the holder should be serialized</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeCheckedAppearance()
		{
			return (this.HasCheckedAppearance && this.checkedAppearanceHolder.ShouldSerialize());
		}
		
		/// <summary>
		/// Resets the holder
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetCheckedAppearance()
		{
			if (this.HasCheckedAppearance)
				this.checkedAppearanceHolder.Reset();
		}

		/// <summary>
		/// Appearance collection.
		/// </summary>
		protected AppearancesCollection Appearances
		{
			get
			{
				UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();
				if (contextMenuManager != null)
					return contextMenuManager.Appearances;

				return null;
			}
		}

		/// <summary>
		/// The Appearance assigned to the UltraMenuItem that appears when
		/// Selected is True.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[CategoryLocalizedAttribute("LC_Appearance")]
		[DescriptionLocalizedAttribute("LD_UltraMenuItem_P_SelectedAppearance")]
		public AppearanceBase SelectedAppearance
		{
			get
			{
				if (this.selectedAppearanceHolder == null)
				{
					this.selectedAppearanceHolder = new AppearanceHolder();
					this.selectedAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				this.selectedAppearanceHolder.Collection = this.Appearances;
				return this.selectedAppearanceHolder.Appearance;
			}

			set
			{
				if (this.selectedAppearanceHolder == null || 
					!this.selectedAppearanceHolder.HasAppearance || 
					value != this.selectedAppearanceHolder.Appearance)
				{
					if (this.selectedAppearanceHolder == null)
					{
						this.selectedAppearanceHolder = new AppearanceHolder();
						this.selectedAppearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
					}
					this.selectedAppearanceHolder.Collection = this.Appearances;
					this.selectedAppearanceHolder.Appearance = value;
				}
			}
		}
            
		/// <summary>
		/// Returns true if a SelectedAppearance has been assigned.
		/// </summary>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasSelectedAppearance
		{
			get
			{
				return (null != this.selectedAppearanceHolder && this.selectedAppearanceHolder.HasAppearance);
			}
		}
        
		/// <summary>
		/// Check the holder
		/// </summary>
		/// <returns>True if the holder should be serialized</returns>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeSelectedAppearance()
		{
			return (this.HasSelectedAppearance && this.selectedAppearanceHolder.ShouldSerialize());
		}
		
		/// <summary>
		/// Resets the holder
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetSelectedAppearance()
		{
			if (this.HasSelectedAppearance)
				this.selectedAppearanceHolder.Reset();
        }
		#endregion //MenuItem Appearance properties

		#region ResolveAppearanceMethod

		/// <summary>
		/// Resolves the appearance for the current property settings.
		/// </summary>
		/// <param name="isSelected">True if menuitem is selected</param>
		/// <param name="appearance">AppearanceData to merge into.</param>
		/// <param name="requestedProps">Properties to get from the control.</param>
		public void ResolveAppearance(bool isSelected, ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// Layers merge from most to least specific; MergeData fills only properties not
			// already set and still requested, so earlier layers win. Order: selected (item, then
			// menu), system highlight colors, default-item layer, checked (item, then menu), item
			// appearance, menu item appearance, menu appearance, then fixed fallbacks.
			UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();

			if (isSelected)
			{
				if (this.HasSelectedAppearance)
					this.SelectedAppearance.MergeData(ref appearance, ref requestedProps);

				if (contextMenuManager != null && contextMenuManager.HasSelectedAppearance)
					contextMenuManager.SelectedAppearance.MergeData(ref appearance, ref requestedProps);

				// System highlight colors are applied before the checked and plain layers, so
				// those layers can never override the color of a selected item.
				if (!appearance.HasPropertyBeenSet(AppearancePropFlags.BackColor) && (requestedProps & AppearancePropFlags.BackColor) != 0)
				{
					appearance.BackColor = SystemColors.Highlight;
					requestedProps &= ~AppearancePropFlags.BackColor;
				}

				if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor) && (requestedProps & AppearancePropFlags.ForeColor) != 0)
				{
					appearance.ForeColor = SystemColors.HighlightText;
					requestedProps &= ~AppearancePropFlags.ForeColor;
				}
			}

			if (this.DefaultItem)
			{
				if (contextMenuManager != null && contextMenuManager.HasDefaultItemAppearance)
					contextMenuManager.DefaultItemAppearance.MergeData(ref appearance, ref requestedProps);

				// A default item is bold only if no higher layer supplied font data; any font data
				// set earlier suppresses the bold.
				if (!appearance.HasPropertyBeenSet(AppearancePropFlags.FontData) && (requestedProps & AppearancePropFlags.FontData) != 0)
				{
					appearance.FontData.Bold = DefaultableBoolean.True;
					requestedProps &= ~AppearancePropFlags.FontData;
				}
			}

			if (this.Checked)
			{
				if (this.HasCheckedAppearance)
					this.CheckedAppearance.MergeData(ref appearance, ref requestedProps);

				if (contextMenuManager != null && contextMenuManager.HasCheckedAppearance)
					contextMenuManager.CheckedAppearance.MergeData(ref appearance, ref requestedProps);
			}

			if (this.HasAppearance)
				this.Appearance.MergeData(ref appearance, ref requestedProps);

			if (contextMenuManager != null && contextMenuManager.HasItemAppearance)
				contextMenuManager.ItemAppearance.MergeData(ref appearance, ref requestedProps);

			if (contextMenuManager != null && contextMenuManager.HasAppearance)
				contextMenuManager.Appearance.MergeData(ref appearance, ref requestedProps);

			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.TextHAlign) && (requestedProps & AppearancePropFlags.TextHAlign) != 0)
			{
				appearance.TextHAlign = HAlign.Left;
				requestedProps &= ~AppearancePropFlags.TextHAlign;
			}

			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.TextVAlign) && (requestedProps & AppearancePropFlags.TextVAlign) != 0)
			{
				appearance.TextVAlign = VAlign.Middle;
				requestedProps &= ~AppearancePropFlags.TextVAlign;
			}

			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ImageHAlign) && (requestedProps & AppearancePropFlags.ImageHAlign) != 0)
			{
				appearance.ImageHAlign = HAlign.Left;
				requestedProps &= ~AppearancePropFlags.ImageHAlign;
			}

			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ImageVAlign) && (requestedProps & AppearancePropFlags.ImageVAlign) != 0)
			{
				appearance.ImageVAlign = VAlign.Middle;
				requestedProps &= ~AppearancePropFlags.ImageVAlign;
			}

			// The MenuText fallback only applies to unselected items, since selected items already
			// received HighlightText above.
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColor) && (requestedProps & AppearancePropFlags.ForeColor) != 0)
			{
				appearance.ForeColor = SystemColors.MenuText;
				requestedProps &= ~AppearancePropFlags.ForeColor;
			}
			
			if (!appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled) && (requestedProps & AppearancePropFlags.ForeColorDisabled) != 0)
			{
				appearance.ForeColorDisabled = SystemColors.GrayText;
				requestedProps &= ~AppearancePropFlags.ForeColorDisabled;
			}
		}
		#endregion //ResolveAppearanceMethod

		#region NotifyPropChange methods

		/// <summary>
		/// Gets the SubObject prop change event handler
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				if (this.spcHandler == null)
					this.spcHandler = new SubObjectPropChangeEventHandler(this.OnSubObjectPropChange);

				return this.spcHandler;
			}
		}
		#endregion //NotifyPropChange methods

		#region Interface properties

		/// <summary>
		/// Returns the collection of submenu items.
		/// </summary>
		[CategoryLocalizedAttribute("LC_Collections")]
		[DescriptionLocalizedAttribute("LD_UltraMenuItem_P_System.Windows.Forms.Menu.MenuItemCollection")]
		[ListBindable( false )]
		[Browsable(true)]
		[Editor( typeof(Infragistics.Win.UltraWinDock.Menus.Design.UltraMenuItemCollectionEditor), typeof(UITypeEditor))]
		public new Menu.MenuItemCollection MenuItems
		{
			get
			{
				return base.MenuItems;
			}
		}

		/// <summary>
		/// Gets the MenuStyle used for drawing.
		/// </summary>
		protected MenuStyle Style
		{
			get
			{
				UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();
				if (contextMenuManager != null)
					return contextMenuManager.Style;

				return MenuStyle.OfficeXP;
			}
		}

		/// <summary>
		/// Gets the size the menu item needs when it is a separator.
		/// </summary>
		protected virtual Size SeparatorSize
		{
			// Width 2 is nominal; the menu widens the column to fit its wider items, so only the
			// height matters per style.
			get
			{
				switch (this.Style)
				{
					case MenuStyle.OfficeXP:
						return new Size(2, 3);
                      
					case MenuStyle.Office2000:
						return new Size(2, 10);
                        
					default:
						return new Size(2, 8);
				}
			}
		}

		/// <summary>
		/// Gets a boolean value indicating whether the menu is a separator.
		/// </summary>
		protected bool IsSeparator
		{
			get
			{
				// An item is a separator only when its text is exactly a single hyphen;
				// IsBottomItem uses the same test on the next item.
				return this.Text == "-";
			}
		}

		/// <summary>
		/// Gets a boolean value indicating whether the menu is right-to-left.
		/// </summary>
		protected bool IsRightToLeft
		{
			get
			{
				// A context menu decides direction on its own even when it is not right-to-left;
				// the main menu is consulted only when there is no context menu.
				ContextMenu contextMenu = this.GetContextMenu();
				if (contextMenu != null)
				{
					if (contextMenu.RightToLeft == RightToLeft.Yes)
						return true;

					return false;
				}

				MainMenu mainMenu = this.GetMainMenu();
				
				if (mainMenu != null && mainMenu.RightToLeft == RightToLeft.Yes)
				{
					return true;
				}

				return false;
			}
		}

		/// <summary>
		/// Gets a value indicating whether this item performs its own measuring and drawing.
		/// </summary>
		protected virtual bool DrawMenuItem
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Gets a boolean value indicating whether the menu item has children.
		/// </summary>
		protected bool RequiresArrowArea
		{
			get
			{
				return (this.MenuItems.Count > 0);
			}
		}

		/// <summary>
		/// Gets the width of the area reserved for drawing the child arrow.
		/// </summary>
		protected int ArrowAreaWidth
		{
			get
			{
				if (!this.RequiresArrowArea)
					return 0;

				// A fixed 16-pixel column is reserved only for items that have child items.
				return 16;
			}
		}

		/// <summary>
		/// Gets the number of pixels between the image area and the text.
		/// </summary>
		protected virtual int PreTextSpace
		{
			get
			{
				return 8;
			}
		}

		/// <summary>
		/// Gets the localized string for the shortcut key.
		/// </summary>
		protected virtual string ShortcutString
		{
			get
			{
				return Utilities.GetLocalizedShortcutString(this.Shortcut);
			}
		}

		/// <summary>
		/// Indicates if the shortcut should be shown.
		/// </summary>
		protected virtual bool ShowShortcutResolved
		{
			get
			{
				UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();
				if (contextMenuManager != null)
				{
					if (!contextMenuManager.ShowShortcuts)
					{
						return false;
					}
				}

				// The menu manager's ShowShortcuts switch overrides the item; with no manager only
				// the item's own setting and a non-None shortcut count.
				return this.ShowShortcut && this.Shortcut != Shortcut.None;
			}
		}
        
        /// <summary>
        /// Extra data.
        /// </summary>
        public object Tag
        {
            get{ return this.tag; }
            set{ this.tag = value; }
        }
		#endregion //Interface properties

		#region Just Helper Functions
        
		/// <summary>
		/// Return the parent UltraContextMenu
		/// </summary>
		/// <returns>Owner of ultraMenuItem</returns>
		protected UltraContextMenuManager GetUltraContextMenu()
		{
            // Only a context menu of the UltraContextMenu type yields a manager; in any other menu
            // the item falls back to defaults for style, images and appearances.
            UltraContextMenuManager.UltraContextMenu ultraContextMenu = this.GetContextMenu() as UltraContextMenuManager.UltraContextMenu;
            if (ultraContextMenu == null)
                return null;

			return ultraContextMenu.Owner;
		}

		/// <summary>
		/// Determine if the item is the last at its level
		/// </summary>
		/// <param name="index">item index</param>
		/// <returns>True if menuItem is the last in its collection</returns>
		protected bool IsBottomItem(int index)
		{
			// Items with no parent are never treated as bottom items, so they always get the extra
			// separating pixel.
			if (this.Parent == null)
				return false;

			// An index at or past the last position counts as bottom, so out-of-range indexes
			// never reach the indexer below.
			if (this.Parent.MenuItems.Count - 1 <= index)
				return true;

			MenuItem nextItem = this.Parent.MenuItems[index + 1];
			if (nextItem.Text == "-" )
				return true;

			// A bar break or column break starts a new group, so the item before it is drawn as
			// the end of its group.
			return (nextItem.BarBreak || nextItem.Break);
		}

		/// <summary>
		/// Gets the StringFormat for painting a menu item based on current alignment settings.
		/// </summary>
		/// <param name="selected">True if the item is selected</param>
		/// <returns>New StringFormat instance</returns>
		protected StringFormat GetStringFormat(bool selected)
		{
            
			bool isRightToLeft = this.IsRightToLeft;

			StringFormat format = new StringFormat(StringFormatFlags.FitBlackBox | 
				StringFormatFlags.NoWrap);

			if (isRightToLeft)
				format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

			format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;

			AppearanceData menuItemAppData = new AppearanceData();
			AppearancePropFlags flags = AppearancePropFlags.TextHAlign | AppearancePropFlags.TextVAlign | AppearancePropFlags.TextTrimming;
			this.ResolveAppearance( selected, ref menuItemAppData, ref flags );
            
			switch ( menuItemAppData.TextTrimming )
			{
				case TextTrimming.Character: format.Trimming = StringTrimming.Character; break;
				case TextTrimming.EllipsisCharacter: format.Trimming = StringTrimming.EllipsisCharacter; break;
				case TextTrimming.EllipsisPath: format.Trimming = StringTrimming.EllipsisPath; break;
				case TextTrimming.EllipsisWithin: format.Trimming = StringTrimming.EllipsisWord; break;
				case TextTrimming.Word: format.Trimming = StringTrimming.Word; break;
			}

			switch (menuItemAppData.TextHAlign)
			{
				case Infragistics.Win.HAlign.Left:
					if (isRightToLeft)
						format.Alignment = StringAlignment.Far;
					else
						format.Alignment = StringAlignment.Near;
					break;
				case Infragistics.Win.HAlign.Center:
					format.Alignment = StringAlignment.Center;
					break;
				case Infragistics.Win.HAlign.Right:
					if (isRightToLeft)
						format.Alignment = StringAlignment.Near;
					else
						format.Alignment = StringAlignment.Far;
					break;
			}

			switch (menuItemAppData.TextVAlign)
			{
				case Infragistics.Win.VAlign.Top:
					format.LineAlignment = StringAlignment.Near;
					break;
				case Infragistics.Win.VAlign.Middle:
				default:
					format.LineAlignment = StringAlignment.Center;
					break;
				case Infragistics.Win.VAlign.Bottom:
					format.LineAlignment = StringAlignment.Far;
					break;
			}

			return format;

		}

		/// <summary>
		/// Gets the ImageSize of the parent menu.
		/// </summary>
		/// <returns>The image size</returns>
		protected Size GetImageSize()
		{
			UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();
			if (contextMenuManager != null)
				return contextMenuManager.ImageSize;
			else
				return UltraContextMenuManager.defaultImageSize;
		}
		#endregion //Just Helper Functions

		#region Prop Change Notifications

		/// <summary>
		/// Virtual function to handle subobject property change notifications
		/// </summary>
		/// <param name="propChangeInfo">The PropChangeInfo object</param>
		protected virtual void OnSubObjectPropChange(PropChangeInfo propChangeInfo)
		{
			// Only font and image-size changes alter the measured size, so only those dirty the
			// cached item sizes; other appearance changes are ignored here.
			PropChangeInfo tempInfo = propChangeInfo.FindTrigger(null);

			if ( tempInfo.PropId is AppearancePropIds )
			{
				AppearancePropIds id = (AppearancePropIds)tempInfo.PropId;

				switch(id)
				{
					case AppearancePropIds.FontData:
					case AppearancePropIds.ImageSize:
						this.DirtyMenuItemSize();
						break;
				}
				return;
			}	
			else if ( tempInfo.PropId is FontDataPropIds )
			{
				this.DirtyMenuItemSize();
			}
		}

		/// <summary>
		/// Virtual function to handle notification of property changed
		/// </summary>
		protected virtual void NotifyPropChange()
		{
			this.DirtyMenuItemSize();
		}

		/// <summary>
		/// Refreshes the menu item
		/// </summary>
		protected virtual void DirtyMenuItemSize()
		{
			UltraContextMenuManager contextMenu = this.GetUltraContextMenu();
			if (contextMenu != null)
				contextMenu.DirtyMenuItemSize();
		}
		#endregion //Prop Change Notifications

		#region Menu/Menuitem Drawing Utilities

		/// <summary>
		/// Reuses the given pen by recoloring it, so DrawXPItem creates at most one pen per call
		/// and disposes it once at the end.
		/// </summary>
		private Pen GetSafePen( Pen pen, Color color, float width )
		{
			// If the passed pen is invalid, return a new pen
			if( pen == null )
				return new Pen( color, width );
			
			pen.Color = color;
			pen.Width = width;

			return pen;
		}


		private static void FillRectangleWithColor(Graphics graphics, Rectangle rectangle, Color color )
		{
			Brush brush = new SolidBrush( color );	
			graphics.FillRectangle( brush, rectangle );
			brush.Dispose();
		}


		private void DrawDisabledImage(Graphics graphics, Image image, Point point, Size imageSize)
		{
			if(null == image) 
			{
				return;
			}

			if(null == graphics)
			{
				return;
			}

			Image img = image;
			Image sizedBmp = null;
			Graphics sizedBmpGr = null;
			
			try 
			{
				// Images not already at the menu image size are first scaled into a bitmap of that
				// size, since ControlPaint.DrawImageDisabled draws at the image's own size.
				if (img.Size != imageSize) 
				{
					sizedBmp = new Bitmap(imageSize.Width, imageSize.Height, graphics);
					sizedBmpGr = Graphics.FromImage(sizedBmp);

					sizedBmpGr.DrawImage(img, 0, 0, imageSize.Width, imageSize.Height);

					img = sizedBmp;
				}

				ControlPaint.DrawImageDisabled(graphics, img, point.X, point.Y, Color.Transparent);
			} 
			finally 
			{
				if (sizedBmp != null) 
				{
					sizedBmp.Dispose();
				}

				if (sizedBmpGr != null) 
				{
					sizedBmpGr.Dispose();
				}
			}
		}


		/// <summary>
		/// Returns the default area where images should be drawn.
		/// </summary>
		protected virtual Size GetImageAreaSize()
		{
			Size imageSize = this.GetImageSize();

			// OfficeXP adds 4 pixels to each dimension plus 3 to the width (16x16 becomes 23x20);
			// Office2000 adds 3 each way (19x19); other styles use the bare image size.
			switch (this.Style)
			{
				case MenuStyle.Office2000:
					imageSize += new Size(2, 2);
					imageSize += new Size(1, 1);
					break;
				case Infragistics.Win.UltraWinDock.Menus.MenuStyle.OfficeXP:
					imageSize += new Size(2, 2);
					imageSize += new Size(2, 2);
					imageSize.Width += 3;
					break;
			}

            return imageSize;
        }

		/// <summary>
		/// Draws arrows and check marks in the given color.
		/// </summary>
		/// <param name="g">Graphics object to paint to</param>
		/// <param name="rect">Rectangle to which we should paint the image</param>
		/// <param name="glyph">The glyphs we should paint. Values are MenuGlyph.Checked and MenuGlyph.Bullet</param>
		/// <param name="foreColor">Color to foreColor draw image with</param>
		protected void DrawMenuGlyph( Graphics g, Rectangle rect, MenuGlyph glyph, Color foreColor )
		{
			Size size = rect.Size;
			Bitmap menuGlyph = null;
			Graphics glyphGraphics = null;
			Graphics graphics = null;
			Bitmap tempImage = null;
			ImageAttributes imageAttributes = null;

			try 
			{
				// The glyph is drawn black on white into a scratch bitmap, then recolored: black
				// becomes the fore color and white becomes transparent, so it can sit over any
				// background.
				menuGlyph = new Bitmap(rect.Width, rect.Height, g);
				glyphGraphics = Graphics.FromImage(menuGlyph);

				Rectangle rc = new Rectangle(0,0,rect.Width, rect.Height);
				ControlPaint.DrawMenuGlyph( glyphGraphics, rc, glyph);

				tempImage = new Bitmap(rect.Width, rect.Height, g);
				graphics = Graphics.FromImage(tempImage);
				
				imageAttributes = new ImageAttributes();

				ColorMap map1 = new ColorMap();
				map1.OldColor = Color.Black;
				map1.NewColor = foreColor;

				ColorMap map2 = new ColorMap();
				map2.OldColor = Color.White;
				map2.NewColor = Color.Transparent;

				imageAttributes.SetRemapTable(new ColorMap[] { map1, map2 });

				graphics.DrawImage(menuGlyph, rc,
					0, 0, rect.Width, rect.Height, GraphicsUnit.Pixel,
					imageAttributes);

				// The recolored glyph is placed one pixel to the right of the requested rectangle.
				rect.X += 1;
				g.DrawImageUnscaled(tempImage, rect);
			}
			finally 
			{
				if (tempImage != null)
					tempImage.Dispose();
				if (graphics != null)
					graphics.Dispose();
				if (imageAttributes != null)
					imageAttributes.Dispose();
				if (menuGlyph != null)
					menuGlyph.Dispose();
				if (glyphGraphics != null)
					glyphGraphics.Dispose();
			}
		}

        
		/// <summary>
		/// Draws a menu item using drawing for the XP style.
		/// </summary>
		/// <param name="e">DrawItemEventArgs for the drawing event.</param>
		/// <param name="isBottomItem">True if the item is the last at its level.</param>
		protected void DrawXPItem(DrawItemEventArgs e, bool isBottomItem)
		{
			Rectangle bounds = e.Bounds;            
            
			bool isSeparator = this.IsSeparator;
			bool selected = ((e.State & DrawItemState.Selected) == DrawItemState.Selected);

			UltraContextMenuManager contextMenuManager = this.GetUltraContextMenu();
			// Disabled items are highlighted unless the manager explicitly resolves
			// HighlightDisableItems to False; with no manager they still highlight.
			if (!this.Enabled && contextMenuManager != null && contextMenuManager.HighlightDisableItemsResolved == DefaultableBoolean.False)
				selected = false;

			// paint the background using the window background color
			FillRectangleWithColor(e.Graphics, bounds, 
				SystemColors.Window);
			
			// Shrinks by one pixel so the selection border drawn with DrawRectangle, which paints
			// one pixel past width and height, stays inside the item.
			bounds.Size -= new Size(1,1);

			// Non-bottom items lose one more pixel of height, matching the extra pixel
			// GetXPItemSize adds for them, which leaves a gap between stacked selection borders.
			if (!isBottomItem)
				bounds.Height -= 1;

			Size imageSize = GetImageSize();
			Size imageAreaSize = GetImageAreaSize();

			// The image column spans the full item height (e.Bounds, before the 1-pixel shrink) so
			// consecutive items form one unbroken icon strip.
			imageAreaSize.Height = e.Bounds.Height;
			
			Pen borderPen = null;
			
			// Draw icon menu background (i.e. that grey box for hosting icons)
			FillRectangleWithColor(e.Graphics, new Rectangle(bounds.Location, imageAreaSize), XPItemColor.MenuIconArea);

			bounds.Width -= 2;
			bounds.X += 1;

			if (!isSeparator)
			{
                
				if (selected)
				{
                    
					// Draw the selected rectangle
					FillRectangleWithColor(e.Graphics, bounds, XPItemColor.HighlightMouseOver);
					borderPen = GetSafePen(borderPen, XPItemColor.HighlightBorder, 1);
					e.Graphics.DrawRectangle(borderPen, bounds);
				}
			}
            
			int w;
			Point p1, p2;
			AppearanceData appData		= new AppearanceData();
			// Requests every appearance property, so anything not set by a layer falls through to
			// the defaults applied at the end of ResolveAppearance.
			AppearancePropFlags flags	= (AppearancePropFlags)0x1FFFFFFFFL;

			if (isSeparator)
			{
				// The separator line starts 8 pixels past the image column and runs to the right
				// edge, one pixel below the top.
				w = 8 + imageAreaSize.Width;
				bounds.X += w;
				bounds.Width -= w;
				bounds.Y += 1;
				p1 = bounds.Location;
				p2 = p1;
				p2.X += bounds.Width;
				borderPen = GetSafePen(borderPen, XPItemColor.ToolSeparator, 1);
				e.Graphics.DrawLine(borderPen, p1, p2);
			}
			else
			{
				this.ResolveAppearance(false, ref appData, ref flags);

				if (this.Checked)
				{
					// The check frame is 3 pixels larger than the image in each direction,
					// wrapping the image or glyph drawn at offset 2.
					Rectangle rImage = new Rectangle(bounds.X + 1, bounds.Y + 1, imageSize.Width + 3, imageSize.Height + 3);
					if (selected)
					{
						FillRectangleWithColor(e.Graphics, rImage,
							XPItemColor.HighlightMouseDown);
					}

					borderPen = GetSafePen(borderPen, XPItemColor.HighlightBorder, 1);
					e.Graphics.DrawRectangle(borderPen, rImage);
				}

				// Inflating by -1 moves content one pixel inside the selection border; the image
				// offsets below are measured from this inset rectangle.
				bounds.Inflate(-1, -1);

				Image image = appData.Image as Image;

				if (image != null)
				{
					Image img = image;
					Image bmp = null;
					try 
					{
						if (img is Bitmap)
						{
							// Works on a clone so that MakeTransparent does not change the image
							// held by the appearance; the clone is disposed in finally.
							img = bmp = img.Clone() as Image;
							((Bitmap)bmp).MakeTransparent();
						}

						// A selected image is drawn twice: a disabled-style copy offset to (3,3)
						// acting as a shadow, then the real image raised to (1,1).
						if (selected)
						{
							this.DrawDisabledImage(
								e.Graphics,
								img,
								new Point(bounds.X + 3, bounds.Y + 3), imageSize);

							e.Graphics.DrawImage(img, bounds.X + 1, bounds.Y + 1, imageSize.Width, imageSize.Height);
						}
						else if (this.Enabled)
						{
							e.Graphics.DrawImage(img, bounds.X + 2, bounds.Y + 2, imageSize.Width, imageSize.Height);
						}
						else
						{
							this.DrawDisabledImage(
								e.Graphics, 
								img,
								new Point(bounds.X + 2, bounds.Y + 2), imageSize);
						}
					}
					finally 
					{
						if (bmp != null)
							bmp.Dispose();
					}
				}
				else if (this.Checked) 
				{
					MenuGlyph glyph = this.RadioCheck ? MenuGlyph.Bullet : MenuGlyph.Checkmark;
					DrawMenuGlyph(
						e.Graphics,
						new Rectangle(bounds.X + 2, bounds.Y + 2, imageSize.Width, imageSize.Height),
						glyph, appData.GetForeColor(this.Enabled));
				}

				StringFormat format = this.GetStringFormat(selected);
                
				// The appearance font, when one can be created, replaces the system menu font and
				// is disposed after drawing; the system font itself is never disposed.
				Font font = SystemInformation.MenuFont;
				Font alternateFont = appData.CreateFont(font);
                
				if (alternateFont != null)
					font = alternateFont;

				// Text starts after the image column and stops before the arrow column, matching
				// the width GetXPItemSize reserved.
				bounds.Width -= imageAreaSize.Width;
				bounds.X += imageAreaSize.Width;
				bounds.Width -= this.ArrowAreaWidth;

				// Text color comes from system colors only, not from the resolved ForeColor.
				Color baseColor = (this.Enabled) ? SystemColors.WindowText : SystemColors.GrayText;
				Brush brush = new System.Drawing.SolidBrush( baseColor );

				bool displayShortcut = this.ShowShortcutResolved;
				// The alignment chosen by GetStringFormat is overridden here: the label goes to
				// the leading edge and the shortcut to the trailing edge of the same rectangle,
				// flipped for right-to-left.
				if (displayShortcut && this.IsRightToLeft)
					format.Alignment = StringAlignment.Far;
				else
					format.Alignment = StringAlignment.Near;

				e.Graphics.DrawString(this.Text, font, brush, bounds, format);

				if (displayShortcut)
				{
					String shortcutStr = this.ShortcutString;

					if (this.IsRightToLeft)
						format.Alignment = StringAlignment.Near;
					else
						format.Alignment = StringAlignment.Far;

					e.Graphics.DrawString(shortcutStr, font, brush, bounds, format);
				}

				if (alternateFont != null)
					alternateFont.Dispose();

				brush.Dispose();
				format.Dispose();
			}

			if (borderPen != null)
				borderPen.Dispose();
		}

        
		/// <summary>
		/// Returns the needed size for the item.
		/// </summary>
		/// <param name="e">MeasureItemEventArgs for measure-item event.</param>
		/// <param name="isBottomItem">True if the item is the last at its level.</param>
		/// <returns>The needed size for the menu item.</returns>
		protected Size GetXPItemSize( MeasureItemEventArgs e, bool isBottomItem )
		{                
			// Separators skip all text measuring and take a fixed per-style size.
			if ( this.IsSeparator )
				return this.SeparatorSize;

			Size imageAreaSize = this.GetImageAreaSize();
				
			Font font = SystemInformation.MenuFont;
			
			AppearanceData appData = new AppearanceData();
			// Requests only a subset of appearance properties (font and the text
			// alignment/trimming group) since measuring needs no colors or images; the mask value
			// is left exactly as it stands.
			AppearancePropFlags flags = (AppearancePropFlags)0x3E00008L;
			ResolveAppearance( false, ref appData, ref flags );
			Font alternateFont = appData.CreateFont(font);

			if (alternateFont != null)
				font = alternateFont;

			StringFormat format = this.GetStringFormat(false);

			Size textSize = Size.Ceiling(
				e.Graphics.MeasureString(this.Text, font, new PointF(0, 0), format));

			if (this.ShowShortcutResolved)
			{
				String shortcutStr = this.ShortcutString;
				Size shortcutSize = Size.Ceiling(
					e.Graphics.MeasureString(shortcutStr, font, new PointF(0, 0), format));

				// The 3 extra pixels keep the text and the shortcut from touching when both are
				// drawn in the same rectangle at opposite ends.
				textSize.Width += shortcutSize.Width + 3;
				// The taller of text and shortcut wins, so a shortcut rendered in a larger glyph
				// set is not clipped.
				textSize.Height = Math.Max(textSize.Height, shortcutSize.Height);
			}
			
			// Width must cover everything DrawXPItem lays out left to right: image column, gap,
			// text plus shortcut, and the submenu arrow column.
			int width = imageAreaSize.Width + this.PreTextSpace + textSize.Width + this.ArrowAreaWidth;
			int height = Math.Max(imageAreaSize.Height, textSize.Height);
			Size size = new Size(width, height);

			// Adds 2 pixels to each side of the size plus 2 more in width; with an OfficeXP image
			// area of 16x16 plus 4 and 3 (23x20) and 50-pixel text, width is 23 + 8 + 50 + 0 + 4 =
			// 85.
			size += new Size(2, 2);
			size.Width += 2;

			// Pairs with the height reduction in DrawXPItem: items followed by another item in the
			// same group get one spare pixel of height.
			if (!isBottomItem)
				size.Height += 1;

			if (format != null)
				format.Dispose();

			if (alternateFont != null)
				alternateFont.Dispose();

			return size;
		}
		#endregion //Menu/Menuitem Drawing Utilities

	}
}
