using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinDock.Menus
{
	/// <summary>
	/// Owns a context menu of <see cref="UltraMenuItem"/>s and the appearances and style its items
	/// are drawn with.
	/// </summary>
	public class UltraContextMenuManager : Component, IImageListProvider
	{
		/// <summary>The size of a menu item's image unless one is set.</summary>
		internal static readonly Size defaultImageSize = new Size( 16, 16 );

		private readonly UltraContextMenu contextMenu;
		private readonly AppearancesCollection appearances;
		private AppearanceHolder appearance, itemAppearance, selectedAppearance, checkedAppearance, defaultItemAppearance;

		public UltraContextMenuManager()
		{
			this.contextMenu = new UltraContextMenu( this );
			this.appearances = new AppearancesCollection( this );
			this.ImageSize = defaultImageSize;
			this.ShowShortcuts = true;
		}

		/// <summary>A context menu that knows the manager it belongs to.</summary>
		public class UltraContextMenu : ContextMenu
		{
			private readonly UltraContextMenuManager owner;

			public UltraContextMenu( UltraContextMenuManager owner )
			{
				this.owner = owner;
			}

			public UltraContextMenuManager Owner { get { return this.owner; } }
		}

		public UltraContextMenu ContextMenu { get { return this.contextMenu; } }

		/// <summary>The images the menu items show.</summary>
		public ImageList ImageList { get; set; }

		public AppearancesCollection Appearances { get { return this.appearances; } }

		public MenuStyle Style { get; set; }

		public bool ShowShortcuts { get; set; }

		public Size ImageSize { get; set; }

		public DefaultableBoolean HighlightDisableItems { get; set; }

		internal DefaultableBoolean HighlightDisableItemsResolved
		{
			get { return this.HighlightDisableItems == DefaultableBoolean.Default ? DefaultableBoolean.True : this.HighlightDisableItems; }
		}

		public AppearanceBase Appearance { get { return Holder( ref this.appearance ).Appearance; } }
		public AppearanceBase ItemAppearance { get { return Holder( ref this.itemAppearance ).Appearance; } }
		public AppearanceBase SelectedAppearance { get { return Holder( ref this.selectedAppearance ).Appearance; } }
		public AppearanceBase CheckedAppearance { get { return Holder( ref this.checkedAppearance ).Appearance; } }
		public AppearanceBase DefaultItemAppearance { get { return Holder( ref this.defaultItemAppearance ).Appearance; } }

		public bool HasAppearance { get { return Has( this.appearance ); } }
		public bool HasItemAppearance { get { return Has( this.itemAppearance ); } }
		public bool HasSelectedAppearance { get { return Has( this.selectedAppearance ); } }
		public bool HasCheckedAppearance { get { return Has( this.checkedAppearance ); } }
		public bool HasDefaultItemAppearance { get { return Has( this.defaultItemAppearance ); } }

		private static bool Has( AppearanceHolder holder ) { return holder != null && holder.HasAppearance; }

		private AppearanceHolder Holder( ref AppearanceHolder holder )
		{
			if ( holder == null )
			{
				holder = new AppearanceHolder();
				holder.Collection = this.appearances;
			}
			return holder;
		}

		/// <summary>The widths of the menu's borders.</summary>
		internal UIElementBorderWidths GetBorderWidth()
		{
			UIElementBorderWidths widths = new UIElementBorderWidths();
			widths.Left = widths.Top = widths.Right = widths.Bottom = SystemInformation.Border3DSize.Width;
			return widths;
		}

		/// <summary>Fills the menu's background; true when it did.</summary>
		internal bool EraseBackground( PaintEventArgs e )
		{
			AppearanceData data = new AppearanceData();
			AppearancePropFlags flags = AppearancePropFlags.BackColor;
			if ( this.HasAppearance )
				this.Appearance.MergeData( ref data, ref flags );
			Color color = data.HasPropertyBeenSet( AppearancePropFlags.BackColor ) ? data.BackColor : SystemColors.Menu;
			using ( Brush brush = new SolidBrush( color ) )
				e.Graphics.FillRectangle( brush, e.ClipRectangle );
			return true;
		}

		/// <summary>Draws the menu's border around the display rectangle.</summary>
		internal void NonClientPaint( PaintEventArgs e, Rectangle displayRect )
		{
			ControlPaint.DrawBorder3D( e.Graphics, displayRect, Border3DStyle.Raised );
		}

		/// <summary>An item's size changed: the menu measures its items again when it next opens.</summary>
		internal void DirtyMenuItemSize()
		{
		}

		protected override void Dispose( bool disposing )
		{
			if ( disposing )
				this.contextMenu.Dispose();
			base.Dispose( disposing );
		}
	}
}
