// Stand-in for the control suite's types that part 012 (UltraWinDock) builds on beyond the shared
// core: the component that manages controls, the image-and-text button, border widths, property
// pages and the theme drawing that Mono does not have.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win
{
	/// <summary>A component that manages controls on a form: settings it passes on to them and updates it batches.</summary>
	public abstract class UltraComponentControlManagerBase : Component, IUltraControl
	{
		private static readonly object EventPropertyChanged = new object();
		private int updateCount;
		private bool enabled = true, visible = true;

		public event PropertyChangedEventHandler PropertyChanged
		{
			add { this.Events.AddHandler(EventPropertyChanged, value); }
			remove { this.Events.RemoveHandler(EventPropertyChanged, value); }
		}

		[DefaultValue(AlphaBlendMode.Default)]
		public virtual AlphaBlendMode AlphaBlendMode { get; set; }

		/// <summary>Whether alpha blending is in use.</summary>
		[Browsable(false)]
		public bool AlphaBlendEnabled { get; set; }

		[DefaultValue(null)]
		public virtual Cursor Cursor { get; set; }

		[DefaultValue(false)]
		public virtual bool FlatMode { get; set; }

		bool IUltraControl.IsFlatMode { get { return this.FlatMode; } }

		[DefaultValue(true)]
		public virtual bool SupportThemes { get; set; } = true;

		/// <summary>Whether the managed controls are enabled.</summary>
		[DefaultValue(true)]
		public bool Enabled
		{
			get { return this.enabled; }
			set
			{
				if (value == this.enabled)
					return;
				this.enabled = value;
				this.ChangeControlsEnabledState();
			}
		}

		/// <summary>Whether the managed controls are shown.</summary>
		[DefaultValue(true)]
		public bool Visible
		{
			get { return this.visible; }
			set
			{
				if (value == this.visible)
					return;
				this.visible = value;
				this.ChangeControlsVisibleState();
			}
		}

		[Browsable(false)]
		public bool IsUpdating { get { return this.updateCount > 0; } }

		/// <summary>Holds back redrawing until the matching <see cref="EndUpdate"/>.</summary>
		public void BeginUpdate() { this.updateCount++; }

		public void EndUpdate()
		{
			if (this.updateCount > 0 && --this.updateCount == 0)
			{
				this.DirtyChildElements();
				this.InvalidateControls();
			}
		}

		protected bool ShouldSerializeCursor() { return this.Cursor != null; }

		protected void NotifyPropChange(Enum propId) { this.NotifyPropChange(propId, null); }

		protected void NotifyPropChange(Enum propId, PropChangeInfo trigger)
		{
			this.OnPropertyChanged(new PropertyChangedEventArgs(new PropChangeInfo(this, propId, trigger)));
		}

		protected virtual void OnPropertyChanged(PropertyChangedEventArgs e)
		{
			PropertyChangedEventHandler handler = (PropertyChangedEventHandler)this.Events[EventPropertyChanged];
			if (handler != null)
				handler(this, e);
		}

		protected virtual void OnMouseEnterElement(UIElementEventArgs e) { }

		protected virtual void OnMouseLeaveElement(UIElementEventArgs e) { }

		/// <summary>Passes <see cref="Enabled"/> on to the managed controls.</summary>
		protected abstract void ChangeControlsEnabledState();

		/// <summary>Passes <see cref="Visible"/> on to the managed controls.</summary>
		protected abstract void ChangeControlsVisibleState();

		/// <summary>Makes the managed controls lay their elements out again.</summary>
		protected abstract void DirtyChildElements();

		/// <summary>Makes the managed controls redraw.</summary>
		protected abstract void InvalidateControls();

		/// <summary>Called when a control the component manages is initialized.</summary>
		protected virtual void ManagedControlInitialized(Control control) { }
	}

	/// <summary>A button that shows an image and a text.</summary>
	public class ImageAndTextButtonUIElement : ButtonUIElementBase
	{
		private ImageAndTextUIElement imageAndTextElement;

		public ImageAndTextButtonUIElement(UIElement parent) : base(parent) { }

		public ImageAndTextUIElement ImageAndTextElement
		{
			get
			{
				if (this.imageAndTextElement == null || this.imageAndTextElement.Disposed)
					this.imageAndTextElement = new ImageAndTextUIElement(this);
				return this.imageAndTextElement;
			}
		}

		public string Text { get { return this.ImageAndTextElement.Text; } set { this.ImageAndTextElement.Text = value; } }

		public Image Image { get { return this.ImageAndTextElement.Image; } set { this.ImageAndTextElement.Image = value; } }

		public bool Vertical { get { return this.ImageAndTextElement.Vertical; } set { this.ImageAndTextElement.Vertical = value; } }

		public bool RotateText { get { return this.ImageAndTextElement.RotateText; } set { this.ImageAndTextElement.RotateText = value; } }

		public bool UseTextPlacement { get { return this.ImageAndTextElement.UseTextPlacement; } set { this.ImageAndTextElement.UseTextPlacement = value; } }

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			this.ImageAndTextElement.Rect = this.RectInsideBorders;
			this.ChildElements.Add(this.ImageAndTextElement);
		}
	}

	/// <summary>An image and a text set on the element itself rather than given by a provider.</summary>
	public partial class ImageAndTextUIElement
	{
		public ImageAndTextUIElement(UIElement parent) : this(OwnSettings.Instance, parent) { }

		public string Text { get; set; }

		public Image Image { get; set; }

		public bool Vertical { get; set; }

		public bool RotateText { get; set; }

		public bool TranslateAlignments { get; set; }

		public bool UseTextPlacement { get; set; }

		/// <summary>Answers for an element from the element's own settings.</summary>
		private sealed class OwnSettings : IUIElementImageAndTextProvider
		{
			internal static readonly OwnSettings Instance = new OwnSettings();

			public bool UseTextPlacement(ImageAndTextUIElement e) { return e.UseTextPlacement; }
			public bool ReserveShadowSpace(ImageAndTextUIElement e) { return false; }
			public bool ShadowImage(ImageAndTextUIElement e) { return false; }
			public TextPlacement GetTextPlacement(ImageAndTextUIElement e) { return TextPlacement.RightOfImage; }
			public Size GetScaledImageSize(ImageAndTextUIElement e) { return Size.Empty; }
			public Image GetImage(ImageAndTextUIElement e) { return e.Image; }
			public Size GetImagePadding(ImageAndTextUIElement e) { return Size.Empty; }
			public ScaleImage ScaleImage(ImageAndTextUIElement e) { return Win.ScaleImage.OnlyWhenNeeded; }
			public void AdjustTextDisplayRect(ImageAndTextUIElement e, ref Rectangle rect) { }
			public void AdjustImageDisplayRect(ImageAndTextUIElement e, ref Rectangle rect) { }
			public string GetText(ImageAndTextUIElement e) { return e.Text; }
			public Size GetTextPadding(ImageAndTextUIElement e) { return new Size(2, 0); }
			public HotkeyPrefix HotkeyPrefix(ImageAndTextUIElement e) { return System.Drawing.Text.HotkeyPrefix.None; }
			public bool IsMultiLine(ImageAndTextUIElement e) { return false; }
			public bool IsVertical(ImageAndTextUIElement e) { return e.Vertical; }
			public bool WrapText(ImageAndTextUIElement e) { return false; }
			public Size GetPadding(ImageAndTextUIElement e) { return Size.Empty; }
			public bool RotateText(ImageAndTextUIElement e) { return e.RotateText; }
		}
	}

	public static partial class DrawUtility
	{
		/// <summary>The border style drawn for a setting; flat mode draws raised borders solid.</summary>
		public static UIElementBorderStyle AdjustBorderStyle(UIElementBorderStyle style, bool flatMode)
		{
			if (style == UIElementBorderStyle.Default)
				return UIElementBorderStyle.None;
			return flatMode && (style == UIElementBorderStyle.Raised || style == UIElementBorderStyle.Inset) ? UIElementBorderStyle.Solid : style;
		}

		/// <summary>The button style drawn for a setting; flat mode draws flat buttons.</summary>
		public static UIElementButtonStyle AdjustedButtonStyle(UIElementButtonStyle style, bool flatMode)
		{
			if (style == UIElementButtonStyle.Default)
				return flatMode ? UIElementButtonStyle.Flat : UIElementButtonStyle.Button3D;
			return style;
		}
	}

	public partial class AppearancesCollection
	{
		/// <summary>Binds the collection to the owner that lends it images.</summary>
		public void Initialize(IImageListProvider owner) { this.owner = owner; }
	}

	public partial struct AppearanceData
	{
		/// <summary>The content alignment of a horizontal and vertical alignment.</summary>
		public static ContentAlignment ContentAlignmentFromHVAlign(HAlign hAlign, VAlign vAlign)
		{
			int column = hAlign == HAlign.Center ? 1 : hAlign == HAlign.Right ? 2 : 0;
			int row = vAlign == VAlign.Middle || vAlign == VAlign.Default ? 1 : vAlign == VAlign.Bottom ? 2 : 0;
			return (ContentAlignment)(1 << (row * 4 + column));
		}
	}

	/// <summary>Identifies the font setting a change notification is about.</summary>
	public enum FontDataPropIds { Bold, Italic, Underline, Strikeout, Name, SizeInPoints }

	public static partial class Utilities
	{
		/// <summary>The text a menu shows for a shortcut, such as "Ctrl+S".</summary>
		public static string GetLocalizedShortcutString(Shortcut shortcut)
		{
			return shortcut == Shortcut.None ? string.Empty : TypeDescriptor.GetConverter(typeof(Keys)).ConvertToString((Keys)shortcut);
		}
	}

	public partial class UIElement
	{
		/// <summary>Whether the element, or one of its ancestors if asked, has the context.</summary>
		public bool HasContext(object context, bool checkParentElementContexts)
		{
			for (UIElement element = this; element != null; element = checkParentElementContexts ? element.parent : null)
				if (element.PrimaryContext == context)
					return true;
			return false;
		}
	}

	public partial class ButtonUIElementBase
	{
		/// <summary>Whether the element holds the mouse capture (the button is held down on it).</summary>
		protected bool HasCapture { get { return this.leftButtonDown; } }

		/// <summary>The area inside the button's borders.</summary>
		protected Rectangle RectInsideButtonBorders
		{
			get
			{
				Rectangle rect = this.Rect;
				int width = this.ButtonStyle == UIElementButtonStyle.Borderless || this.ButtonStyle == UIElementButtonStyle.FlatBorderless ? 0 : 2;
				rect.Inflate(-width, -width);
				return rect;
			}
		}
	}

	public partial class TextUIElementBase
	{
		/// <summary>How many characters of the text fit when it was last drawn; the whole text here.</summary>
		public int CharactersRendered { get { return this.Text == null ? 0 : this.Text.Length; } }
	}

	public partial class DrawCache
	{
		/// <summary>How far a pressed button's image moves, on screen or in print.</summary>
		public static Size GetButtonImageOffset(UIElementButtonState state, UIElementButtonStyle style, UIElementButtonType type, bool printing)
		{
			return GetButtonImageOffset(state, style, type);
		}
	}

	public partial class ImageAndTextUIElement
	{
		/// <summary>The size an image is shown at: its own, or the given size if it is scaled.</summary>
		public static Size CalculateImageSize(Image image, ScaleImage scaleImage, Size imageSize, bool isVertical)
		{
			if (image == null)
				return Size.Empty;
			Size size = scaleImage == ScaleImage.Always || (scaleImage != ScaleImage.Never && !imageSize.IsEmpty
				&& (image.Width > imageSize.Width || image.Height > imageSize.Height)) ? imageSize : image.Size;
			return isVertical ? new Size(size.Height, size.Width) : size;
		}

		/// <summary>The size of the text in the appearance's font on the control.</summary>
		public static Size CalculateTextSize(string text, HotkeyPrefix hotkeyPrefix, bool isVertical, Control control, ref AppearanceData appearance)
		{
			Font font = appearance.CreateFont(control.Font);
			Size size = TextRenderer.MeasureText(text ?? string.Empty, font ?? control.Font);
			if (font != null)
				font.Dispose();
			return isVertical ? new Size(size.Height, size.Width) : size;
		}

		/// <summary>The size of an image beside a text, with the padding and the borders around them.</summary>
		public static Size CalculateImageAndTextSize(Size imageSize, Size textSize, Size padding, Size imagePadding, Size textPadding,
			bool isVertical, UIElementBorderStyle borderStyle, Border3DSide borderSides, ContentAlignment alignment)
		{
			int border = 2 * UIElement.BorderWidth(borderStyle);
			return Combine(imageSize, textSize, padding, imagePadding, textPadding, isVertical, border);
		}

		/// <summary>The size of a button that shows an image beside a text.</summary>
		public static Size CalculateButtonImageAndTextSize(Size imageSize, Size textSize, Size padding, Size imagePadding, Size textPadding,
			bool isVertical, UIElementButtonStyle buttonStyle, UIElementButtonType buttonType, Border3DSide borderSides, ContentAlignment alignment)
		{
			int border = buttonStyle == UIElementButtonStyle.Borderless || buttonStyle == UIElementButtonStyle.FlatBorderless ? 0 : 4;
			return Combine(imageSize, textSize, padding, imagePadding, textPadding, isVertical, border);
		}

		private static Size Combine(Size imageSize, Size textSize, Size padding, Size imagePadding, Size textPadding, bool isVertical, int border)
		{
			Size image = imageSize.IsEmpty ? Size.Empty : imageSize + imagePadding + imagePadding;
			Size text = textSize + textPadding + textPadding;
			Size size = isVertical
				? new Size(Math.Max(image.Width, text.Width), image.Height + text.Height)
				: new Size(image.Width + text.Width, Math.Max(image.Height, text.Height));
			return size + padding + padding + new Size(border, border);
		}
	}

	/// <summary>The widths of the four borders of an element.</summary>
	public struct UIElementBorderWidths
	{
		public int Left, Top, Right, Bottom;
	}

	public partial class UIElement
	{
		/// <summary>Whether the element draws itself.</summary>
		public virtual bool IsElementDrawn { get { return true; } }
	}

	public partial class ImageUIElementBase
	{
		/// <summary>Whether the image is stretched to its rectangle rather than centred in it.</summary>
		public bool Scaled { get; set; }

		/// <summary>Whether the image is clipped to the element.</summary>
		protected virtual bool ClipSelf { get { return false; } }

		/// <summary>Whether the image is drawn greyed when the element is disabled.</summary>
		protected virtual bool CanRenderDisabled { get { return true; } }
	}

	/// <summary>The parts of a themed window frame.</summary>
	public class ThemedWindow
	{
		public enum SystemButtonType { Close, Minimize, Maximize }
	}

	public static partial class XPThemes
	{
		public static partial class Explorer
		{
			/// <summary>Not drawn themed here, so the caller draws the pin button.</summary>
			public static bool DrawPinButton(bool pinned, UIElementButtonState state, ref UIElementDrawParams drawParams, Rectangle rect, Rectangle invalidRect, bool hot)
			{
				return false;
			}
		}

		/// <summary>Window frame parts; not drawn themed here, so the caller draws them.</summary>
		public static class Window
		{
			public static bool DrawButton(ThemedWindow.SystemButtonType type, UIElementButtonState state, bool inactive, ref UIElementDrawParams drawParams, Rectangle rect, Rectangle invalidRect)
			{
				return false;
			}
		}
	}

	public static partial class DrawUtility
	{
		/// <summary>The widths of the borders of a style.</summary>
		public static UIElementBorderWidths CalculateBorderWidths(UIElementBorderStyle style)
		{
			UIElementBorderWidths widths = new UIElementBorderWidths();
			widths.Left = widths.Top = widths.Right = widths.Bottom = UIElement.BorderWidth(style);
			return widths;
		}
	}

	/// <summary>A page of a component's custom property dialog.</summary>
	public class UltraPropertyPageBase : UserControl
	{
		/// <summary>Loads the page for the object being edited.</summary>
		public virtual void InitializeControl(object baseObject) { }

		public virtual void ApplyChanges() { this.Clean(); }

		public virtual void CancelChanges() { this.Clean(); }

		/// <summary>Whether the page holds changes not yet applied.</summary>
		public bool IsDirty { get; protected set; }

		/// <summary>Marks the page as holding no unapplied changes.</summary>
		protected void Clean() { this.IsDirty = false; }
	}
}

namespace Infragistics.Shared
{
	public delegate void SubObjectDisposedEventHandler(SubObjectBase subObject);

	public partial class SubObjectBase
	{
		/// <summary>Raised when the sub-object is disposed.</summary>
		public event SubObjectDisposedEventHandler SubObjectDisposed;

		protected override void OnDispose()
		{
			if (this.SubObjectDisposed != null)
				this.SubObjectDisposed(this);
		}
	}

	/// <summary>The property grid of a property page.</summary>
	public class UltraPropPagePropertyGrid : PropertyGrid
	{
		/// <summary>Shows the component's properties.</summary>
		public void Initialize(Component component) { this.SelectedObject = component; }
	}
}

namespace Infragistics.Win.UltraWinDock
{
	public partial class DockingAreaManager
	{
		private static readonly System.Collections.ArrayList parents = new System.Collections.ArrayList();

		/// <summary>Takes part in ordering the docking areas of the container.</summary>
		public static void RegisterDockingAreaParent(Control parent)
		{
			if (parent != null && !parents.Contains(parent))
				parents.Add(parent);
		}

		public static void UnregisterDockingAreaParent(Control parent)
		{
			parents.Remove(parent);
		}

		/// <summary>The priority of a control docked to the container's edge: its docking area's, or none.</summary>
		public static int GetPriorityLevel(Control control)
		{
			IDockingArea area = control as IDockingArea;
			return area == null ? 0 : area.PriorityLevel;
		}
	}
}
