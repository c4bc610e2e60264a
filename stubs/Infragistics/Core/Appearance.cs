// Stand-in for the control suite's appearance objects (namespace Infragistics.Win): resolved
// appearance data, appearance objects with change notification, holders and collections.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	/// <summary>Resolved appearance values; each property records that it has been set.</summary>
	public partial struct AppearanceData
	{
		private AppearancePropFlags set;
		private Color backColor, backColorDisabled, foreColor, foreColorDisabled, borderColor, borderColor3DBase;
		private object image, imageBackground;
		private HAlign imageHAlign, textHAlign;
		private VAlign imageVAlign, textVAlign;
		private TextTrimming textTrimming;
		private Cursor cursor;
		private ImageBackgroundStyle imageBackgroundStyle;
		private FontData fontData;

		public bool HasPropertyBeenSet(AppearancePropFlags flags) { return (this.set & flags) != 0; }

		public Color BackColor { get { return this.backColor; } set { this.backColor = value; this.set |= AppearancePropFlags.BackColor; } }
		public Color BackColorDisabled { get { return this.backColorDisabled; } set { this.backColorDisabled = value; this.set |= AppearancePropFlags.BackColorDisabled; } }
		public Color ForeColor { get { return this.foreColor; } set { this.foreColor = value; this.set |= AppearancePropFlags.ForeColor; } }
		public Color ForeColorDisabled { get { return this.foreColorDisabled; } set { this.foreColorDisabled = value; this.set |= AppearancePropFlags.ForeColorDisabled; } }
		public Color BorderColor { get { return this.borderColor; } set { this.borderColor = value; this.set |= AppearancePropFlags.BorderColor; } }
		public Color BorderColor3DBase { get { return this.borderColor3DBase; } set { this.borderColor3DBase = value; this.set |= AppearancePropFlags.BorderColor3DBase; } }
		public object Image { get { return this.image; } set { this.image = value; this.set |= AppearancePropFlags.Image; } }
		public object ImageBackground { get { return this.imageBackground; } set { this.imageBackground = value; this.set |= AppearancePropFlags.ImageBackground; } }
		public ImageBackgroundStyle ImageBackgroundStyle { get { return this.imageBackgroundStyle; } set { this.imageBackgroundStyle = value; this.set |= AppearancePropFlags.ImageBackgroundStyle; } }
		public HAlign ImageHAlign { get { return this.imageHAlign; } set { this.imageHAlign = value; this.set |= AppearancePropFlags.ImageHAlign; } }
		public VAlign ImageVAlign { get { return this.imageVAlign; } set { this.imageVAlign = value; this.set |= AppearancePropFlags.ImageVAlign; } }
		public HAlign TextHAlign { get { return this.textHAlign; } set { this.textHAlign = value; this.set |= AppearancePropFlags.TextHAlign; } }
		public VAlign TextVAlign { get { return this.textVAlign; } set { this.textVAlign = value; this.set |= AppearancePropFlags.TextVAlign; } }
		public TextTrimming TextTrimming { get { return this.textTrimming; } set { this.textTrimming = value; this.set |= AppearancePropFlags.TextTrimming; } }
		public Cursor Cursor { get { return this.cursor; } set { this.cursor = value; this.set |= AppearancePropFlags.Cursor; } }

		public FontData FontData
		{
			get
			{
				if (this.fontData == null)
					this.fontData = new FontData();
				return this.fontData;
			}
		}

		public Color GetForeColor(bool enabled)
		{
			if (!enabled && this.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled))
				return this.foreColorDisabled;
			return this.foreColor;
		}

		public Color GetBackColor(bool enabled)
		{
			if (!enabled && this.HasPropertyBeenSet(AppearancePropFlags.BackColorDisabled))
				return this.backColorDisabled;
			return this.backColor;
		}

		/// <summary>The image as an Image, or looked up by index or key in the image list.</summary>
		public Image GetImage(ImageList imageList)
		{
			return AppearanceBase.ImageFrom(this.image, imageList);
		}
	}

	/// <summary>Font settings of an appearance.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public partial class FontData : SubObjectBase
	{
		private DefaultableBoolean bold, italic, underline, strikeout;
		private string name;
		private float sizeInPoints;

		public DefaultableBoolean Bold { get { return this.bold; } set { this.bold = value; this.NotifyPropChange(AppearancePropIds.FontData); } }
		public DefaultableBoolean Italic { get { return this.italic; } set { this.italic = value; this.NotifyPropChange(AppearancePropIds.FontData); } }
		public DefaultableBoolean Underline { get { return this.underline; } set { this.underline = value; this.NotifyPropChange(AppearancePropIds.FontData); } }
		public DefaultableBoolean Strikeout { get { return this.strikeout; } set { this.strikeout = value; this.NotifyPropChange(AppearancePropIds.FontData); } }
		public string Name { get { return this.name; } set { this.name = value; this.NotifyPropChange(AppearancePropIds.FontData); } }
		public float SizeInPoints { get { return this.sizeInPoints; } set { this.sizeInPoints = value; this.NotifyPropChange(AppearancePropIds.FontData); } }

		internal bool ShouldSerialize()
		{
			return this.bold != DefaultableBoolean.Default || this.italic != DefaultableBoolean.Default ||
				this.underline != DefaultableBoolean.Default || this.strikeout != DefaultableBoolean.Default ||
				!string.IsNullOrEmpty(this.name) || this.sizeInPoints > 0;
		}

		/// <summary>Copies the settings that are set here and not yet set in the target.</summary>
		internal void MergeInto(FontData target)
		{
			if (target.bold == DefaultableBoolean.Default) target.bold = this.bold;
			if (target.italic == DefaultableBoolean.Default) target.italic = this.italic;
			if (target.underline == DefaultableBoolean.Default) target.underline = this.underline;
			if (target.strikeout == DefaultableBoolean.Default) target.strikeout = this.strikeout;
			if (string.IsNullOrEmpty(target.name)) target.name = this.name;
			if (target.sizeInPoints <= 0) target.sizeInPoints = this.sizeInPoints;
		}

		/// <summary>The base font with these settings applied (the base font itself if none are set).</summary>
		public Font CreateFont(Font baseFont)
		{
			if (!this.ShouldSerialize() || baseFont == null)
				return baseFont;
			FontStyle style = baseFont.Style;
			style = Apply(style, FontStyle.Bold, this.bold);
			style = Apply(style, FontStyle.Italic, this.italic);
			style = Apply(style, FontStyle.Underline, this.underline);
			style = Apply(style, FontStyle.Strikeout, this.strikeout);
			return new Font(string.IsNullOrEmpty(this.name) ? baseFont.FontFamily.Name : this.name,
				this.sizeInPoints > 0 ? this.sizeInPoints : baseFont.SizeInPoints, style, GraphicsUnit.Point);
		}

		private static FontStyle Apply(FontStyle style, FontStyle flag, DefaultableBoolean value)
		{
			if (value == DefaultableBoolean.True) return style | flag;
			if (value == DefaultableBoolean.False) return style & ~flag;
			return style;
		}
	}

	/// <summary>An appearance: colours, image, alignment and font settings, each optional.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public abstract partial class AppearanceBase : KeyedSubObjectBase
	{
		private AppearanceData data;
		private FontData fontData;

		protected AppearanceBase() { }

		protected AppearanceBase(string key) : base(key) { }

		private void Changed(AppearancePropIds id) { this.NotifyPropChange(id); }

		public Color BackColor { get { return this.data.BackColor; } set { this.data.BackColor = value; this.Changed(AppearancePropIds.BackColor); } }
		public Color BackColorDisabled { get { return this.data.BackColorDisabled; } set { this.data.BackColorDisabled = value; this.Changed(AppearancePropIds.BackColorDisabled); } }
		public Color ForeColor { get { return this.data.ForeColor; } set { this.data.ForeColor = value; this.Changed(AppearancePropIds.ForeColor); } }
		public Color ForeColorDisabled { get { return this.data.ForeColorDisabled; } set { this.data.ForeColorDisabled = value; this.Changed(AppearancePropIds.ForeColorDisabled); } }
		public Color BorderColor { get { return this.data.BorderColor; } set { this.data.BorderColor = value; this.Changed(AppearancePropIds.BorderColor); } }
		public Color BorderColor3DBase { get { return this.data.BorderColor3DBase; } set { this.data.BorderColor3DBase = value; this.Changed(AppearancePropIds.BorderColor3DBase); } }
		public object Image { get { return this.data.Image; } set { this.data.Image = value; this.Changed(AppearancePropIds.Image); } }
		public object ImageBackground { get { return this.data.ImageBackground; } set { this.data.ImageBackground = value; this.Changed(AppearancePropIds.ImageBackground); } }
		public ImageBackgroundStyle ImageBackgroundStyle { get { return this.data.ImageBackgroundStyle; } set { this.data.ImageBackgroundStyle = value; this.Changed(AppearancePropIds.ImageBackgroundStyle); } }
		public HAlign ImageHAlign { get { return this.data.ImageHAlign; } set { this.data.ImageHAlign = value; this.Changed(AppearancePropIds.ImageHAlign); } }
		public VAlign ImageVAlign { get { return this.data.ImageVAlign; } set { this.data.ImageVAlign = value; this.Changed(AppearancePropIds.ImageVAlign); } }
		public HAlign TextHAlign { get { return this.data.TextHAlign; } set { this.data.TextHAlign = value; this.Changed(AppearancePropIds.TextHAlign); } }
		public VAlign TextVAlign { get { return this.data.TextVAlign; } set { this.data.TextVAlign = value; this.Changed(AppearancePropIds.TextVAlign); } }
		public TextTrimming TextTrimming { get { return this.data.TextTrimming; } set { this.data.TextTrimming = value; this.Changed(AppearancePropIds.TextTrimming); } }
		public Cursor Cursor { get { return this.data.Cursor; } set { this.data.Cursor = value; this.Changed(AppearancePropIds.Cursor); } }

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public FontData FontData
		{
			get
			{
				if (this.fontData == null)
				{
					this.fontData = new FontData();
					this.fontData.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.fontData;
			}
		}

		public bool HasPropertyBeenSet(AppearancePropFlags flags)
		{
			if ((flags & AppearancePropFlags.FontData) != 0 && this.fontData != null && this.fontData.ShouldSerialize())
				return true;
			return this.data.HasPropertyBeenSet(flags);
		}

		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			this.NotifyPropChange(AppearancePropIds.FontData, propChange);
		}

		/// <summary>Copies into the target the requested properties that are set here, and clears their request flags.</summary>
		public virtual void MergeData(ref AppearanceData appData, ref AppearancePropFlags requestedProps)
		{
			AppearancePropFlags merge = requestedProps;
			if (Take(merge, AppearancePropFlags.BackColor, ref requestedProps)) appData.BackColor = this.data.BackColor;
			if (Take(merge, AppearancePropFlags.BackColorDisabled, ref requestedProps)) appData.BackColorDisabled = this.data.BackColorDisabled;
			if (Take(merge, AppearancePropFlags.ForeColor, ref requestedProps)) appData.ForeColor = this.data.ForeColor;
			if (Take(merge, AppearancePropFlags.ForeColorDisabled, ref requestedProps)) appData.ForeColorDisabled = this.data.ForeColorDisabled;
			if (Take(merge, AppearancePropFlags.BorderColor, ref requestedProps)) appData.BorderColor = this.data.BorderColor;
			if (Take(merge, AppearancePropFlags.BorderColor3DBase, ref requestedProps)) appData.BorderColor3DBase = this.data.BorderColor3DBase;
			if (Take(merge, AppearancePropFlags.Image, ref requestedProps)) appData.Image = this.data.Image;
			if (Take(merge, AppearancePropFlags.ImageBackground, ref requestedProps)) appData.ImageBackground = this.data.ImageBackground;
			if (Take(merge, AppearancePropFlags.ImageBackgroundStyle, ref requestedProps)) appData.ImageBackgroundStyle = this.data.ImageBackgroundStyle;
			if (Take(merge, AppearancePropFlags.ImageHAlign, ref requestedProps)) appData.ImageHAlign = this.data.ImageHAlign;
			if (Take(merge, AppearancePropFlags.ImageVAlign, ref requestedProps)) appData.ImageVAlign = this.data.ImageVAlign;
			if (Take(merge, AppearancePropFlags.TextHAlign, ref requestedProps)) appData.TextHAlign = this.data.TextHAlign;
			if (Take(merge, AppearancePropFlags.TextVAlign, ref requestedProps)) appData.TextVAlign = this.data.TextVAlign;
			if (Take(merge, AppearancePropFlags.TextTrimming, ref requestedProps)) appData.TextTrimming = this.data.TextTrimming;
			if (Take(merge, AppearancePropFlags.Cursor, ref requestedProps)) appData.Cursor = this.data.Cursor;
			if ((merge & AppearancePropFlags.FontData) != 0 && this.fontData != null)
				this.fontData.MergeInto(appData.FontData);
		}

		private bool Take(AppearancePropFlags requested, AppearancePropFlags flag, ref AppearancePropFlags remaining)
		{
			if ((requested & flag) == 0 || !this.data.HasPropertyBeenSet(flag))
				return false;
			remaining &= ~flag;
			return true;
		}

		public Image GetImage(ImageList imageList) { return ImageFrom(this.data.Image, imageList); }

		internal static Image ImageFrom(object image, ImageList imageList)
		{
			if (image is Image)
				return (Image)image;
			if (imageList != null && image is int && (int)image >= 0 && (int)image < imageList.Images.Count)
				return imageList.Images[(int)image];
			if (imageList != null && image is string && imageList.Images.ContainsKey((string)image))
				return imageList.Images[(string)image];
			return null;
		}

		public bool ShouldSerialize()
		{
			return this.HasPropertyBeenSet(AppearancePropFlags.AllRenderingRelated | AppearancePropFlags.Cursor);
		}

		public void Reset()
		{
			this.data = new AppearanceData();
			this.fontData = null;
			this.NotifyPropChange(AppearancePropIds.BackColor);
		}
	}

	public partial class Appearance : AppearanceBase
	{
		public Appearance() { }

		public Appearance(string key) : base(key) { }
	}

	/// <summary>Holds an appearance for its owner, creating one when first asked for.</summary>
	public partial class AppearanceHolder : SubObjectBase
	{
		private AppearanceBase appearance;

		public AppearancesCollection Collection { get; set; }

		public bool HasAppearance { get { return this.appearance != null; } }

		public AppearanceBase Appearance
		{
			get
			{
				if (this.appearance == null)
					this.Appearance = new Appearance();
				return this.appearance;
			}
			set
			{
				if (this.appearance == value)
					return;
				if (this.appearance != null)
					this.appearance.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
				this.appearance = value;
				if (this.appearance != null)
					this.appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				this.NotifyPropChange(AppearancePropIds.BackColor);
			}
		}

		/// <summary>The appearance object whose own changes reach the holder's listeners.</summary>
		public AppearanceBase RootAppearance { get { return this.appearance; } }

		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			this.NotifyPropChange(propChange.PropId, propChange);
		}

		public bool ShouldSerialize() { return this.appearance != null && this.appearance.ShouldSerialize(); }

		public void Reset() { this.Appearance = null; }
	}

	public partial class AppearancesCollection : KeyedSubObjectsCollectionBase
	{
		private IImageListProvider owner;

		public AppearancesCollection(IImageListProvider owner)
		{
			this.owner = owner;
		}

		public override bool IsReadOnly { get { return false; } }

		public AppearanceBase this[int index] { get { return (AppearanceBase)this.GetItem(index); } }

		public AppearanceBase this[string key] { get { return (AppearanceBase)this.GetItem(key); } }

		public AppearanceBase Add(string key)
		{
			this.ValidateKeyDoesNotExist(key);
			Appearance appearance = new Appearance(key);
			this.Add(appearance);
			return appearance;
		}

		public int Add(AppearanceBase appearance)
		{
			this.ValidateKeyDoesNotExist(appearance.Key);
			appearance.SubObjectPropChanged += this.SubObjectPropChangeHandler;
			int index = this.InternalAdd(appearance);
			this.NotifyPropChange(AppearancePropIds.BackColor);
			return index;
		}

		public void Clear()
		{
			foreach (AppearanceBase appearance in this.All)
				appearance.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
			this.InternalClear();
			this.NotifyPropChange(AppearancePropIds.BackColor);
		}

		protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
		{
			this.NotifyPropChange(propChange.PropId, propChange);
		}
	}
}
