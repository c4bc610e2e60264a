// Stand-in for the control suite's standard UI elements (namespace Infragistics.Win): the control
// element that routes the mouse, adjustable and splitter elements, buttons, images and text.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Text;
using System.Windows.Forms;

namespace Infragistics.Win
{
	public partial interface IUIElementProvider
	{
		Border3DSide GetBorderSides(UIElement element);
		UIElementBorderStyle GetBorderStyle(UIElement element);
		Cursor GetCursor(UIElement element);
		void InitElementAppearance(UIElement element, ref AppearanceData appData, ref AppearancePropFlags requestedProps);
	}

	public partial interface IUIElementImageAndTextProvider
	{
		bool UseTextPlacement(ImageAndTextUIElement uiElement);
		bool ReserveShadowSpace(ImageAndTextUIElement uiElement);
		bool ShadowImage(ImageAndTextUIElement uiElement);
		TextPlacement GetTextPlacement(ImageAndTextUIElement uiElement);
		Size GetScaledImageSize(ImageAndTextUIElement uiElement);
		Image GetImage(ImageAndTextUIElement uiElement);
		Size GetImagePadding(ImageAndTextUIElement uiElement);
		ScaleImage ScaleImage(ImageAndTextUIElement uiElement);
		void AdjustTextDisplayRect(ImageAndTextUIElement uiElement, ref Rectangle rect);
		void AdjustImageDisplayRect(ImageAndTextUIElement uiElement, ref Rectangle rect);
		string GetText(ImageAndTextUIElement uiElement);
		Size GetTextPadding(ImageAndTextUIElement uiElement);
		HotkeyPrefix HotkeyPrefix(ImageAndTextUIElement uiElement);
		bool IsMultiLine(ImageAndTextUIElement uiElement);
		bool IsVertical(ImageAndTextUIElement uiElement);
		bool WrapText(ImageAndTextUIElement uiElement);
		Size GetPadding(ImageAndTextUIElement uiElement);
		bool RotateText(ImageAndTextUIElement uiElement);
	}

	/// <summary>The root element of a control: routes paint and mouse messages to the tree.</summary>
	public abstract partial class ControlUIElementBase : UIElement
	{
		private readonly Control control;
		private UIElement lastElementEntered;
		private UIElement pressedElement;
		private bool pressedHandled;
		private AdjustableUIElement adjusting;
		private Point adjustStart;
		private UIElementAdjustmentRangeParams adjustRange;
		private int adjustDelta;

		protected ControlUIElementBase(Control control, IUltraControl ultraControl) : base(null)
		{
			this.control = control;
		}

		public override Control Control { get { return this.control; } }

		public override ControlUIElementBase ControlElement { get { return this; } }

		public override bool Enabled { get { return this.control == null || this.control.Enabled; } }

		/// <summary>Lays the tree out to the control's client area and draws it.</summary>
		internal bool drawing;

		internal void PaintControl(Graphics graphics, Rectangle invalidRect)
		{
			this.Rect = this.control.ClientRectangle;
			this.drawing = true;
			try
			{
				this.Draw(graphics, invalidRect, false, AlphaBlendMode.Default);
			}
			finally
			{
				this.drawing = false;
			}
		}

		internal void ControlMouseDown(MouseEventArgs e)
		{
			Point point = new Point(e.X, e.Y);
			UIElement element = this.ElementFromPoint(point);
			if (element == null)
				return;
			AdjustableUIElement adjustable = FindAdjustable(element, point);
			if (adjustable != null && e.Button == MouseButtons.Left && adjustable.StartAdjustment(e))
			{
				this.adjusting = adjustable;
				this.adjustStart = point;
				this.adjustDelta = 0;
				adjustable.GetAdjustmentRange(point, out this.adjustRange);
				this.control.Capture = true;
				return;
			}
			UIElement capture = null;
			this.pressedHandled = element.RaiseMouseDown(e, adjustable != null, ref capture);
			this.pressedElement = capture ?? element;
		}

		private static AdjustableUIElement FindAdjustable(UIElement element, Point point)
		{
			for (; element != null; element = element.Parent)
			{
				AdjustableUIElement adjustable = element as AdjustableUIElement;
				if (adjustable != null && adjustable.Adjustable && adjustable.PointInAdjustableArea(point))
					return adjustable;
			}
			return null;
		}

		internal void ControlMouseMove(MouseEventArgs e)
		{
			Point point = new Point(e.X, e.Y);
			if (this.adjusting != null)
			{
				int delta = Math.Max(this.adjustRange.maxDeltaLeft, Math.Min(this.adjustRange.maxDeltaRight, point.X - this.adjustStart.X));
				if (delta != this.adjustDelta)
				{
					this.adjustDelta = delta;
					this.adjusting.NewDeltaX(delta);
				}
				return;
			}
			UIElement element = this.ElementFromPoint(point);
			if (element != this.lastElementEntered)
			{
				UltraControlBase ultraControl = this.control as UltraControlBase;
				if (this.lastElementEntered != null)
				{
					this.lastElementEntered.RaiseMouseLeave();
					if (ultraControl != null)
						ultraControl.RaiseMouseLeaveElement(new UIElementEventArgs(this.lastElementEntered));
				}
				this.lastElementEntered = element;
				if (element != null)
				{
					element.RaiseMouseEnter();
					if (ultraControl != null)
						ultraControl.RaiseMouseEnterElement(new UIElementEventArgs(element));
				}
			}
			AdjustableUIElement adjustable = element == null ? null : FindAdjustable(element, point);
			Cursor cursor = adjustable != null ? adjustable.GetAdjustableCursor(point) : element == null ? null : element.Cursor;
			this.control.Cursor = cursor ?? Cursors.Default;
			if (element != null)
				element.RaiseMouseMove(e);
		}

		internal void ControlMouseUp(MouseEventArgs e)
		{
			Point point = new Point(e.X, e.Y);
			if (this.adjusting != null)
			{
				AdjustableUIElement adjusting = this.adjusting;
				this.adjusting = null;
				this.control.Capture = false;
				adjusting.ApplyAdjustment(new Point(this.adjustDelta, 0));
				this.DirtyChildElements();
				return;
			}
			UIElement pressed = this.pressedElement;
			this.pressedElement = null;
			if (pressed == null)
				return;
			pressed.RaiseMouseUp(e);
			if (!pressed.Disposed && pressed.Rect.Contains(point))
			{
				if (this.pressedHandled)
					pressed.RaiseClick();
				else
					for (UIElement element = pressed; element != null; element = element.Parent)
						element.RaiseClick();
			}
		}

		internal void ControlDoubleClick(Point point)
		{
			UIElement element = this.ElementFromPoint(point);
			bool adjustableArea = element != null && FindAdjustable(element, point) != null;
			for (; element != null; element = element.Parent)
				element.RaiseDoubleClick(adjustableArea);
		}

		internal void ControlMouseHover(Point point)
		{
			for (UIElement element = this.ElementFromPoint(point); element != null; element = element.Parent)
				element.RaiseMouseHover();
		}

		internal void ControlMouseLeave()
		{
			if (this.lastElementEntered == null)
				return;
			UIElement element = this.lastElementEntered;
			this.lastElementEntered = null;
			element.RaiseMouseLeave();
			UltraControlBase ultraControl = this.control as UltraControlBase;
			if (ultraControl != null)
				ultraControl.RaiseMouseLeaveElement(new UIElementEventArgs(element));
		}
	}

	/// <summary>An element whose right (or bottom) edge the user drags to resize it.</summary>
	public abstract partial class AdjustableUIElement : UIElement
	{
		private const int AdjustableEdge = 4;
		private readonly bool supportsLeftRight;
		private readonly bool supportsUpDown;

		protected AdjustableUIElement(UIElement parent, bool supportsLeftRightAdjustments, bool supportsUpDownAdjustments)
			: base(parent)
		{
			this.supportsLeftRight = supportsLeftRightAdjustments;
			this.supportsUpDown = supportsUpDownAdjustments;
		}

		public override bool Adjustable { get { return true; } }

		protected virtual bool SupportsLeftRightAdjustmentsFromRightBorder { get { return this.supportsLeftRight; } }

		protected virtual bool SupportsUpDownAdjustmentsFromBottomBorder { get { return this.supportsUpDown; } }

		protected virtual bool DrawAdjustmentBarWhileSizing { get { return false; } }

		public override bool PointInAdjustableArea(Point point)
		{
			Rectangle bounds = this.Rect;
			if (!bounds.Contains(point))
				return false;
			return (this.SupportsLeftRightAdjustmentsFromRightBorder && point.X >= bounds.Right - AdjustableEdge)
				|| (this.SupportsUpDownAdjustmentsFromBottomBorder && point.Y >= bounds.Bottom - AdjustableEdge);
		}

		protected virtual bool CanStartAdjustment(MouseEventArgs e) { return true; }

		protected virtual void OnElementAdjustmentStart(bool isUpDownAdjustment, bool initialUpDownAdjustmentPointInBottomBorder,
			bool isLeftRightAdjustment, bool initialLeftRightAdjustmentPointInRightBorder) { }

		internal bool StartAdjustment(MouseEventArgs e)
		{
			if (!this.CanStartAdjustment(e))
				return false;
			this.OnElementAdjustmentStart(false, false, true, true);
			return true;
		}

		public virtual void GetAdjustmentRange(Point point, out UIElementAdjustmentRangeParams range)
		{
			range = new UIElementAdjustmentRangeParams();
			Rectangle parentRect = this.Parent == null ? this.Rect : this.Parent.RectInsideBorders;
			range.maxDeltaLeft = -this.Rect.Width;
			range.maxDeltaRight = Math.Max(0, parentRect.Right - this.Rect.Right);
			range.maxDeltaUp = -this.Rect.Height;
			range.maxDeltaDown = Math.Max(0, parentRect.Bottom - this.Rect.Bottom);
			range.leftRightAdjustmentBar = new Rectangle(this.Rect.Right - 1, this.Rect.Y, 2, this.Rect.Height);
			range.upDownAdjustmentBar = new Rectangle(this.Rect.X, this.Rect.Bottom - 1, this.Rect.Width, 2);
		}

		internal void NewDeltaX(int delta) { this.OnNewDeltaX(delta); }

		protected virtual void OnNewDeltaX(int newDeltaX) { }

		protected virtual void OnNewDeltaY(int newDeltaY) { }

		public virtual void ApplyAdjustment(Point delta)
		{
			if (this.Parent != null)
				this.Parent.DirtyChildElements();
		}

		public virtual Cursor GetAdjustableCursor(Point point)
		{
			return this.supportsLeftRight ? Cursors.SizeWE : Cursors.SizeNS;
		}
	}

	/// <summary>A bar between two elements that the user drags.</summary>
	public abstract partial class SplitterUIElement : AdjustableUIElement
	{
		protected SplitterUIElement(UIElement parent, bool vertical)
			: base(parent, vertical, !vertical)
		{
			this.Vertical = vertical;
		}

		public bool Vertical { get; private set; }

		public override bool PointInAdjustableArea(Point point) { return this.Rect.Contains(point); }

		public override Cursor GetAdjustableCursor(Point point)
		{
			return this.Vertical ? Cursors.VSplit : Cursors.HSplit;
		}
	}

	public abstract partial class ButtonUIElementBase : UIElement
	{
		private UIElementButtonState buttonState;

		/// <summary>Set while the left button is held down over the element.</summary>
		protected bool leftButtonDown;

		protected ButtonUIElementBase(UIElement parent) : base(parent) { }

		public UIElementButtonState ButtonState { get { return this.buttonState; } }

		public virtual UIElementButtonStyle ButtonStyle { get { return UIElementButtonStyle.Default; } }

		public UIElementButtonType ButtonType { get; set; }

		protected virtual bool CanClickButton { get { return this.Enabled && (this.buttonState & UIElementButtonState.MouseOver) != 0; } }

		protected void ResetButtonState()
		{
			this.buttonState = UIElementButtonState.None;
			this.leftButtonDown = false;
			this.Invalidate();
		}

		protected override bool OnMouseDown(MouseEventArgs e, bool adjustableArea, ref UIElement captureMouseForElement)
		{
			if (e.Button != MouseButtons.Left || !this.Enabled)
				return false;
			this.leftButtonDown = true;
			this.buttonState |= UIElementButtonState.MouseDown | UIElementButtonState.MouseOver;
			captureMouseForElement = this;
			this.Invalidate();
			return true;
		}

		protected override bool OnMouseUp(MouseEventArgs e)
		{
			this.buttonState &= ~UIElementButtonState.MouseDown;
			this.Invalidate();
			return false;
		}

		protected override void OnMouseEnter() { this.buttonState |= UIElementButtonState.MouseOver; this.Invalidate(); }

		protected override void OnMouseLeave() { this.buttonState &= ~UIElementButtonState.MouseOver; this.Invalidate(); }

		protected override void OnClick()
		{
			this.leftButtonDown = false;
		}

		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return (this.buttonState & (UIElementButtonState.MouseDown | UIElementButtonState.StateButtonDown)) != 0
					? UIElementBorderStyle.Inset : UIElementBorderStyle.Raised;
			}
		}

		protected override void DrawBackColor(ref UIElementDrawParams drawParams)
		{
			Color color = drawParams.AppearanceData.GetBackColor(this.Enabled);
			using (Brush brush = new SolidBrush(color.IsEmpty || color.A == 0 ? SystemColors.Control : color))
				drawParams.Graphics.FillRectangle(brush, this.Rect);
		}

		internal void SetStateButtonDown(bool down)
		{
			if (down)
				this.buttonState |= UIElementButtonState.StateButtonDown;
			else
				this.buttonState &= ~UIElementButtonState.StateButtonDown;
		}
	}

	public partial class ButtonUIElement : ButtonUIElementBase
	{
		public ButtonUIElement(UIElement parent) : base(parent) { }
	}

	/// <summary>A push or check button that shows an image and text from a provider.</summary>
	public partial class DependentImageAndTextButtonUIElement : ButtonUIElementBase
	{
		private ImageAndTextUIElement imageAndTextElement;
		private IUIElementImageAndTextProvider provider;
		private bool isChecked;

		public DependentImageAndTextButtonUIElement(IUIElementImageAndTextProvider provider, UIElement parent) : base(parent)
		{
			this.provider = provider;
		}

		public UIElementButtonStyle Style { get; set; }

		public override UIElementButtonStyle ButtonStyle { get { return this.Style; } }

		public bool UseDefaultAppearance { get; set; }

		public bool IsChecked { get { return this.isChecked; } }

		public ImageAndTextUIElement ImageAndTextElement
		{
			get
			{
				if (this.imageAndTextElement == null || this.imageAndTextElement.Disposed)
					this.imageAndTextElement = new ImageAndTextUIElement(this.provider, this);
				return this.imageAndTextElement;
			}
		}

		public void InitializeCheckState(bool isChecked)
		{
			this.isChecked = isChecked;
			this.SetStateButtonDown(isChecked);
		}

		protected override void OnClick()
		{
			if (this.ButtonType == UIElementButtonType.CheckButton && this.leftButtonDown && this.CanClickButton)
			{
				this.InitializeCheckState(!this.isChecked);
				this.OnCheckStateChange();
			}
			base.OnClick();
		}

		protected virtual void OnCheckStateChange() { this.Invalidate(); }

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			this.ImageAndTextElement.Rect = this.RectInsideBorders;
			this.ChildElements.Add(this.ImageAndTextElement);
		}
	}

	public abstract partial class ImageUIElementBase : UIElement
	{
		protected ImageUIElementBase(UIElement parent) : base(parent) { }

		public virtual Image Image { get; set; }

		public ColorMap[] ColorMaps { get; set; }

		protected override bool DrawsBackColor { get { return false; } }

		protected virtual ImageAttributes GetImageAttributes(ref UIElementDrawParams drawParams)
		{
			if (this.ColorMaps == null || this.ColorMaps.Length == 0)
				return null;
			ImageAttributes attributes = new ImageAttributes();
			attributes.SetRemapTable(this.ColorMaps);
			return attributes;
		}

		protected override void DrawImage(ref UIElementDrawParams drawParams)
		{
			Image image = this.Image;
			if (image == null)
				return;
			Rectangle bounds = this.Rect;
			ImageAttributes attributes = this.GetImageAttributes(ref drawParams);
			if (attributes == null)
				drawParams.Graphics.DrawImage(image, bounds);
			else
				drawParams.Graphics.DrawImage(image, bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes);
		}
	}

	public partial class ImageUIElement : ImageUIElementBase
	{
		public ImageUIElement(UIElement parent, Image image) : base(parent)
		{
			this.Image = image;
		}
	}

	public abstract partial class TextUIElementBase : UIElement
	{
		protected TextUIElementBase(UIElement parent, string text) : base(parent)
		{
			this.Text = text;
		}

		public virtual string Text { get; set; }
		public virtual bool MultiLine { get; set; }
		public virtual bool WrapText { get; set; }
		public virtual bool Vertical { get; set; }
		public virtual HotkeyPrefix HotkeyPrefix { get; set; }
		public virtual Size Padding { get; set; }
		public float FirstTabOffset { get; set; }
		public bool TrackCharactersRendered { get; set; }
		public float[] TabStops { get; set; }

		protected override bool DrawsBackColor { get { return false; } }

		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			string text = this.Text;
			if (string.IsNullOrEmpty(text))
				return;
			Rectangle bounds = this.Rect;
			bounds.Inflate(-this.Padding.Width, -this.Padding.Height);
			AppearanceData appearance = drawParams.AppearanceData;
			using (StringFormat format = new StringFormat())
			{
				format.Alignment = appearance.TextHAlign == HAlign.Center ? StringAlignment.Center
					: appearance.TextHAlign == HAlign.Right ? StringAlignment.Far : StringAlignment.Near;
				format.LineAlignment = appearance.TextVAlign == VAlign.Top ? StringAlignment.Near
					: appearance.TextVAlign == VAlign.Bottom ? StringAlignment.Far : StringAlignment.Center;
				format.HotkeyPrefix = this.HotkeyPrefix;
				format.Trimming = appearance.TextTrimming == TextTrimming.None ? StringTrimming.None
					: appearance.TextTrimming == TextTrimming.Character ? StringTrimming.Character
					: appearance.TextTrimming == TextTrimming.Word ? StringTrimming.Word : StringTrimming.EllipsisCharacter;
				if (!this.WrapText && !this.MultiLine)
					format.FormatFlags |= StringFormatFlags.NoWrap;
				if (this.Vertical)
					format.FormatFlags |= StringFormatFlags.DirectionVertical;
				if (this.TabStops != null && this.FirstTabOffset >= 0)
					format.SetTabStops(this.FirstTabOffset, this.TabStops);
				Color color = appearance.GetForeColor(this.Enabled);
				if (!this.Enabled && !appearance.HasPropertyBeenSet(AppearancePropFlags.ForeColorDisabled))
					color = SystemColors.GrayText;
				if (color.IsEmpty)
					color = SystemColors.ControlText;
				using (Brush brush = new SolidBrush(color))
					drawParams.Graphics.DrawString(text, drawParams.Font ?? Control.DefaultFont, brush, bounds, format);
			}
		}
	}

	public partial class TextUIElement : TextUIElementBase
	{
		public TextUIElement(UIElement parent, string text) : base(parent, text) { }
	}

	/// <summary>Shows an image and a text that a provider supplies, side by side.</summary>
	public partial class ImageAndTextUIElement : UIElement
	{
		private IUIElementImageAndTextProvider provider;
		private ImageUIElement imageElement;
		private TextUIElement textElement;

		public ImageAndTextUIElement(IUIElementImageAndTextProvider provider, UIElement parent) : base(parent)
		{
			this.provider = provider;
		}

		public void InitProvider(IUIElementImageAndTextProvider provider)
		{
			if (this.provider != provider)
			{
				this.provider = provider;
				this.DirtyChildElements();
			}
		}

		public ImageUIElement ImageElement
		{
			get
			{
				if (this.imageElement == null || this.imageElement.Disposed)
					this.imageElement = new ImageUIElement(this, null);
				return this.imageElement;
			}
		}

		public TextUIElement TextElement
		{
			get
			{
				if (this.textElement == null || this.textElement.Disposed)
					this.textElement = new TextUIElement(this, string.Empty);
				return this.textElement;
			}
		}

		protected override bool DrawsBackColor { get { return false; } }

		public override void Draw(Graphics graphics, Rectangle invalidRectangle, bool doubleBuffer, AlphaBlendMode alphaBlendMode)
		{
			// The provider's text and image can change without a layout request; lay out on every draw.
			this.PositionChildElements();
			base.Draw(graphics, invalidRectangle, doubleBuffer, alphaBlendMode);
		}

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			if (this.provider == null)
				return;
			Rectangle area = this.Rect;
			Size padding = this.provider.GetPadding(this);
			area.Inflate(-padding.Width, -padding.Height);

			Image image = this.provider.GetImage(this);
			if (image != null && area.Width > 0)
			{
				Size size = image.Size;
				ScaleImage scale = this.provider.ScaleImage(this);
				Size scaled = this.provider.GetScaledImageSize(this);
				if (scale == ScaleImage.Always || (scale != ScaleImage.Never && (size.Height > area.Height || scale == ScaleImage.OnlyWhenNeeded && size.Width > area.Width)))
					size = scaled.IsEmpty ? new Size(Math.Min(size.Width, area.Height), Math.Min(size.Height, area.Height)) : scaled;
				size.Height = Math.Min(size.Height, area.Height);
				Rectangle imageRect = new Rectangle(area.X, area.Y + (area.Height - size.Height) / 2, Math.Min(size.Width, area.Width), size.Height);
				this.provider.AdjustImageDisplayRect(this, ref imageRect);
				this.ImageElement.Image = image;
				this.ImageElement.Rect = imageRect;
				this.ChildElements.Add(this.ImageElement);
				Size imagePadding = this.provider.GetImagePadding(this);
				int used = size.Width + imagePadding.Width + 2;
				area.X += used;
				area.Width -= used;
			}

			string text = this.provider.GetText(this);
			if (!string.IsNullOrEmpty(text) && area.Width > 0)
			{
				Size textPadding = this.provider.GetTextPadding(this);
				Rectangle textRect = area;
				this.provider.AdjustTextDisplayRect(this, ref textRect);
				TextUIElement element = this.TextElement;
				element.Text = text;
				element.Padding = textPadding;
				element.MultiLine = this.provider.IsMultiLine(this);
				element.WrapText = this.provider.WrapText(this);
				element.Vertical = this.provider.IsVertical(this);
				element.HotkeyPrefix = this.provider.HotkeyPrefix(this);
				element.Rect = textRect;
				this.ChildElements.Add(element);
			}
		}
	}
}
