// Stand-in for the control suite's UI elements: the members part 015 (UltraWinListBar) calls or
// overrides beyond those of the shared core.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
	public partial class UIElement
	{
		/// <summary>How many child elements the element expects to hold.</summary>
		protected virtual int ChildElementArrayCapacity { get { return 4; } }

		/// <summary>The element's parent.</summary>
		protected UIElement parentElement
		{
			get { return this.parent; }
		}

		/// <summary>The element's rectangle.</summary>
		protected Rectangle rectValue
		{
			get { return this.rect; }
			set { this.rect = value; }
		}

		/// <summary>The part of the element that is drawn: its rectangle clipped by its ancestors'.</summary>
		public Rectangle ClipRect
		{
			get
			{
				Rectangle clip = this.Rect;
				for (UIElement element = this.parent; element != null; element = element.parent)
					clip.Intersect(element.Rect);
				return clip;
			}
		}

		/// <summary>Marks the child elements for a new layout, and redraws the element if asked.</summary>
		public void DirtyChildElements(bool invalidate)
		{
			this.childElementsDirty = true;
			if (invalidate)
				this.Invalidate();
		}

		/// <summary>Lays the child elements out if needed, and their children too if asked.</summary>
		public void VerifyChildElements(bool recursive)
		{
			this.VerifyChildElements();
			if (recursive && this.childElementsCollection != null)
				foreach (UIElement child in this.childElementsCollection)
					if (child != null)
						child.VerifyChildElements(true);
		}
	}

	public partial class UIElementsCollection
	{
		public void Insert(int index, UIElement element) { this.list.Insert(index, element); }

		public void Remove(UIElement element) { this.list.Remove(element); }
	}

	public partial interface IUltraControl
	{
		/// <summary>Whether the control draws flat.</summary>
		bool IsFlatMode { get; }
	}

	public partial class UltraControlBase
	{
		/// <summary>Whether the control draws flat.</summary>
		[DefaultValue(false)]
		public bool FlatMode { get; set; }

		bool IUltraControl.IsFlatMode { get { return this.FlatMode; } }
	}

	public partial class ControlUIElementBase
	{
		/// <summary>The control as the suite's control interface.</summary>
		public IUltraControl UltraControl { get { return this.control as IUltraControl; } }

		/// <summary>Called before a mouse-down message is routed to the elements; true swallows it.</summary>
		protected virtual bool OnPreMouseDown(ref MouseMessageInfo msgInfo) { return false; }
	}

	public partial class ButtonUIElementBase
	{
		/// <summary>Raised when the button is clicked.</summary>
		public event UIElementEventHandler ElementClick;

		/// <summary>Whether the element takes mouse messages whatever its button style.</summary>
		protected virtual bool IsButtonStyleMouseActive { get { return false; } }

		/// <summary>Raises <see cref="ElementClick"/>.</summary>
		protected void FireElementClick()
		{
			if (this.ElementClick != null)
				this.ElementClick(this, new UIElementEventArgs(this));
		}
	}

	public partial class ButtonUIElement
	{
		protected TextUIElement textElement;

		/// <summary>The text shown on the button.</summary>
		public string Text { get; set; }

		/// <summary>Whether the text runs vertically.</summary>
		public bool Vertical { get; set; }

		/// <summary>The area the text is shown in.</summary>
		public virtual Rectangle TextRect { get { return this.RectInsideBorders; } }

		protected override void OnClick()
		{
			bool clicked = this.leftButtonDown && this.CanClickButton;
			base.OnClick();
			if (clicked)
				this.FireElementClick();
		}

		protected override void PositionChildElements()
		{
			this.childElementsCollection = null;
			if (string.IsNullOrEmpty(this.Text))
				return;
			if (this.textElement == null || this.textElement.Disposed)
				this.textElement = new TextUIElement(this, this.Text);
			this.textElement.Text = this.Text;
			this.textElement.Vertical = this.Vertical;
			this.textElement.Rect = this.TextRect;
			this.ChildElements.Add(this.textElement);
		}
	}

	public partial class ImageUIElementBase
	{
		/// <summary>Lets a derived element change the rectangle the image is drawn in.</summary>
		protected virtual void AdjustImageDisplayRect(ref Rectangle displayRect) { }

		/// <summary>The rectangle the image is drawn in.</summary>
		public Rectangle ImageRect
		{
			get
			{
				Rectangle rect = this.RectInsideBorders;
				this.AdjustImageDisplayRect(ref rect);
				return rect;
			}
		}
	}

	public partial class ImageUIElement
	{
		protected override void DrawImage(ref UIElementDrawParams drawParams)
		{
			Image image = this.Image;
			if (image == null)
				return;
			Rectangle rect = this.ImageRect;
			if (!this.Scaled)
				rect = new Rectangle(rect.X + (rect.Width - image.Width) / 2, rect.Y + (rect.Height - image.Height) / 2, image.Width, image.Height);
			drawParams.Graphics.DrawImage(image, rect);
		}
	}

	public partial struct UIElementDrawParams
	{
		/// <summary>Fills the rectangle with the resolved back colour.</summary>
		public void DrawBackColor(Rectangle rect)
		{
			Color color = this.AppearanceData.GetBackColor(this.Element == null || this.Element.Enabled);
			if (color.IsEmpty || color.A == 0)
				return;
			using (Brush brush = new SolidBrush(color))
				this.Graphics.FillRectangle(brush, rect);
		}

		/// <summary>Draws the borders of a button of the style in the state around the element.</summary>
		public void DrawButtonBorders(UIElementButtonStyle buttonStyle, UIElementButtonState buttonState)
		{
			if (this.Element == null || buttonStyle == UIElementButtonStyle.Borderless || buttonStyle == UIElementButtonStyle.FlatBorderless)
				return;
			bool pressed = (buttonState & (UIElementButtonState.MouseDown | UIElementButtonState.StateButtonDown)) != 0;
			bool hot = (buttonState & UIElementButtonState.MouseOver) != 0;
			if (!pressed && !hot && buttonStyle != UIElementButtonStyle.Default && buttonStyle != UIElementButtonStyle.Button3D)
				return;
			ControlPaint.DrawBorder3D(this.Graphics, this.Element.Rect, pressed ? Border3DStyle.SunkenOuter : Border3DStyle.RaisedInner);
		}
	}

	public static partial class DrawUtility
	{
		/// <summary>A graphics object to measure text with for the control.</summary>
		public static Graphics CreateReferenceGraphics(Control control)
		{
			return control != null && control.IsHandleCreated ? control.CreateGraphics() : Graphics.FromImage(new Bitmap(1, 1));
		}

		/// <summary>The area inside the borders of a button of the style.</summary>
		public static Rectangle CalculateSmallestButtonClientRect(UIElementButtonStyle buttonStyle, Rectangle rect, UIElement element)
		{
			int width = buttonStyle == UIElementButtonStyle.Borderless || buttonStyle == UIElementButtonStyle.FlatBorderless ? 0 : 2;
			rect.Inflate(-width, -width);
			return rect;
		}

		/// <summary>Moves the rectangle sideways within the area as the alignment says.</summary>
		public static void AdjustHAlign(HAlign align, ref Rectangle rect, Rectangle area)
		{
			if (align == HAlign.Center)
				rect.X = area.X + (area.Width - rect.Width) / 2;
			else if (align == HAlign.Right)
				rect.X = area.Right - rect.Width;
			else
				rect.X = area.X;
		}

		/// <summary>Moves the rectangle up or down within the area as the alignment says.</summary>
		public static void AdjustVAlign(VAlign align, ref Rectangle rect, Rectangle area)
		{
			if (align == VAlign.Middle || align == VAlign.Default)
				rect.Y = area.Y + (area.Height - rect.Height) / 2;
			else if (align == VAlign.Bottom)
				rect.Y = area.Bottom - rect.Height;
			else
				rect.Y = area.Y;
		}

		/// <summary>Moves the rectangle along a vertical run: left is the top, right the bottom.</summary>
		public static void AdjustVAlign(HAlign align, ref Rectangle rect, Rectangle area)
		{
			AdjustVAlign(align == HAlign.Left ? VAlign.Top : align == HAlign.Right ? VAlign.Bottom : VAlign.Middle, ref rect, area);
		}
	}

	/// <summary>A button that shows a scroll arrow.</summary>
	public class ScrollButtonUIElement : ButtonUIElement
	{
		private readonly ScrollButton direction;

		public ScrollButtonUIElement(UIElement parent, ScrollButton direction) : base(parent)
		{
			this.direction = direction;
		}

		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			System.Windows.Forms.ButtonState state = this.Enabled ? System.Windows.Forms.ButtonState.Flat : System.Windows.Forms.ButtonState.Inactive;
			ControlPaint.DrawScrollButton(drawParams.Graphics, this.Rect, this.direction, state);
		}
	}
}
