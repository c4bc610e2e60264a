/*
 * Defines an abstract shaped-button base and three controls built on it: a push button whose face
 * sinks inward when pressed, a radio-style control with a small mark, a pin, an optional image and
 * text, and a button with an offset shadow. The base stores the shape, colours and styles and
 * chooses colours from the Enabled, Pressed and Highlighted state. Each subclass paints itself in
 * OnPaint through Painter helpers. Every property setter ignores an unchanged value, stores the
 * new one, calls Invalidate and then raises its change event. When FlatStyle is not Normal, the
 * shape is painted only while the control is pressed or highlighted, but captions and text are
 * always drawn.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Text;
using System.Windows.Forms;

namespace JalveVex.Windows.Forms.Magnetic
{
	#region ShapeButtonBase

	/// <summary>
	/// Holds the appearance state shared by the shaped buttons. Subclasses paint through GetColor
	/// and GetBorderColor, so the choice of colour by state is made in one place.
	/// </summary>
	public abstract class ShapeButtonBase : MagneticButtonBase
	{
		#region Shape

		private ShapeKinds shape = ShapeKinds.Ellipse;

		[Category("Appearance")]
		[DefaultValue(ShapeKinds.Ellipse)]
		[Description("Button shape")]
		public ShapeKinds Shape
		{
			get { return this.shape; }
			set
			{
				// Because of the equality guard, assigning the current value neither repaints nor
				// raises ShapeChanged. Every setter in this document follows the same pattern.
				if (this.shape != value)
				{
					this.shape = value;
					// Invalidate only queues a repaint, so ShapeChanged handlers run before the
					// control is redrawn with the new shape.
					this.Invalidate();
					this.OnShapeChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the Shape property changed")]
		public event EventHandler ShapeChanged;

		/// <summary>
		/// Overrides can react to a shape change, but they must call the base to keep ShapeChanged
		/// firing.
		/// </summary>
		protected virtual void OnShapeChanged(EventArgs e)
		{
			if (this.ShapeChanged != null)
			{
				this.ShapeChanged(this, e);
			}
		}
		#endregion Shape

		#region FaceColor

		private Color faceColor = Color.AliceBlue;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "AliceBlue")]
		[Description("Face button color")]
		public Color FaceColor
		{
			get { return this.faceColor; }
			set
			{
				if (this.faceColor != value)
				{
					this.faceColor = value;
					this.Invalidate();
					this.OnFaceColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the FaceColor property changed")]
		public event EventHandler FaceColorChanged;

		protected virtual void OnFaceColorChanged(EventArgs e)
		{
			if (this.FaceColorChanged != null)
			{
				this.FaceColorChanged(this, e);
			}
		}
		#endregion FaceColor

		#region HighlightColor

		private Color highlightColor = Color.LightSteelBlue;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "LightSteelBlue")]
		[Description("Highlight button color")]
		public Color HighlightColor
		{
			get { return this.highlightColor; }
			set
			{
				if (this.highlightColor != value)
				{
					this.highlightColor = value;
					this.Invalidate();
					this.OnHighlightColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the HighlightColor property changed")]
		public event EventHandler HighlightColorChanged;

		protected virtual void OnHighlightColorChanged(EventArgs e)
		{
			if (this.HighlightColorChanged != null)
			{
				this.HighlightColorChanged(this, e);
			}
		}
		#endregion HighlightColor

		#region DisabledColor

		private Color disabledColor = Color.LightGray;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "LightGray")]
		[Description("Disabled button color")]
		public Color DisabledColor
		{
			get { return this.disabledColor; }
			set
			{
				if (this.disabledColor != value)
				{
					this.disabledColor = value;
					this.Invalidate();
					this.OnDisabledColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the DisabledColor property changed")]
		public event EventHandler DisabledColorChanged;

		protected virtual void OnDisabledColorChanged(EventArgs e)
		{
			if (this.DisabledColorChanged != null)
			{
				this.DisabledColorChanged(this, e);
			}
		}
		#endregion DisabledColor

		#region PressedColor

		private Color pressedColor = Color.LightSteelBlue;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "LightSteelBlue")]
		[Description("Pressed button color")]
		public Color PressedColor
		{
			get { return this.pressedColor; }
			set
			{
				if (this.pressedColor != value)
				{
					this.pressedColor = value;
					this.Invalidate();
					this.OnPressedColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the PressedColor property changed")]
		public event EventHandler PressedColorChanged;

		protected virtual void OnPressedColorChanged(EventArgs e)
		{
			if (this.PressedColorChanged != null)
			{
				this.PressedColorChanged(this, e);
			}
		}
		#endregion PressedColor

		#region BorderColor

		private Color borderColor = Color.Silver;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "Silver")]
		[Description("Border button color")]
		public Color BorderColor
		{
			get { return this.borderColor; }
			set
			{
				if (this.borderColor != value)
				{
					this.borderColor = value;
					this.Invalidate();
					this.OnBorderColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the BorderColor property changed")]
		public event EventHandler BorderColorChanged;

		protected virtual void OnBorderColorChanged(EventArgs e)
		{
			if (this.BorderColorChanged != null)
			{
				this.BorderColorChanged(this, e);
			}
		}
		#endregion BorderColor

		#region BorderHighlightColor

		private Color borderHighlightColor = Color.DodgerBlue;

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "DodgerBlue")]
		[Description("BorderHighlight button color")]
		public Color BorderHighlightColor
		{
			get { return this.borderHighlightColor; }
			set
			{
				if (this.borderHighlightColor != value)
				{
					this.borderHighlightColor = value;
					this.Invalidate();
					this.OnBorderHighlightColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the BorderHighlightColor property changed")]
		public event EventHandler BorderHighlightColorChanged;

		protected virtual void OnBorderHighlightColorChanged(EventArgs e)
		{
			if (this.BorderHighlightColorChanged != null)
			{
				this.BorderHighlightColorChanged(this, e);
			}
		}
		#endregion BorderHighlightColor

		#region FlatStyle

		/// <summary>
		/// Only Normal draws the shape while the button is at rest. Any other value leaves the face
		/// unpainted until the button is pressed or highlighted, as each Draw method checks.
		/// </summary>
		private FlatStyle3D flatStyle = FlatStyle3D.Normal;

		[Category("Appearance")]
		[DefaultValue(FlatStyle3D.Normal)]
		[Description("Width of button's border in pressed state")]
		public FlatStyle3D FlatStyle
		{
			get { return this.flatStyle; }
			set
			{
				if (this.flatStyle != value)
				{
					this.flatStyle = value;
					this.Invalidate();
					this.OnFlatStyleChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the FlatStyle property changed")]
		public event EventHandler FlatStyleChanged;

		protected virtual void OnFlatStyleChanged(EventArgs e)
		{
			if (this.FlatStyleChanged != null)
			{
				this.FlatStyleChanged(this, e);
			}
		}
		#endregion FlatStyle

		#region FaceStyle

		/// <summary>
		/// Passed to Painter.FillShapeButton by Push3DButton and ShadowButton. RadioButton paints
		/// its mark with FillShape and never reads this value.
		/// </summary>
		private ButtonFaceStyle faceStyle = ButtonFaceStyle.Gradient3D;

		[Category("Appearance")]
		[DefaultValue(ButtonFaceStyle.Gradient3D)]
		[Description("")]
		public ButtonFaceStyle FaceStyle
		{
			get { return this.faceStyle; }
			set
			{
				if (this.faceStyle != value)
				{
					this.faceStyle = value;
					this.Invalidate();
					this.OnFaceStyleChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the FaceStyle property changed")]
		public event EventHandler FaceStyleChanged;

		protected virtual void OnFaceStyleChanged(EventArgs e)
		{
			if (this.FaceStyleChanged != null)
			{
				this.FaceStyleChanged(this, e);
			}
		}

		#endregion FaceStyle

		#region implementation

		/// <summary>
		/// WinForms uses this size when no Size is set. RadioButton overrides it with 128x24.
		/// </summary>
		protected override System.Drawing.Size DefaultSize
		{
			get { return new Size(96, 40); }
		}

		/// <summary>
		/// Checks run in priority order: disabled, then pressed, then highlighted, then the plain
		/// face. For example, a disabled control under the mouse still returns DisabledColor.
		/// </summary>
		protected Color GetColor()
		{
			if (!this.Enabled)
			{
				return this.DisabledColor;
			}
			else if (this.Pressed)
			{
				return this.PressedColor;
			}
			else if (this.Highlighted)
			{
				return this.HighlightColor;
			}
			return this.FaceColor;
		}

		/// <summary>
		/// Only the highlight state changes the border colour, so a disabled or pressed button that
		/// is highlighted still gets BorderHighlightColor.
		/// </summary>
		protected Color GetBorderColor()
		{
			if (this.Highlighted)
			{
				return this.BorderHighlightColor;
			}
			return this.BorderColor;
		}

		#endregion implementation
	}
	#endregion ShapeButtonBase

	#region Push3DButton

	[ToolboxBitmap(typeof(Push3DButton))]
	public class Push3DButton : ShapeButtonBase
	{
		#region fields

		/// <summary>
		/// Distance in pixels that the face moves right and down while pressed. No range is
		/// enforced, so a negative value moves it up and left.
		/// </summary>
		private int pushDepth = 5;

		#endregion fields

		#region PushDepth

		[Category("Appearance")]
		[DefaultValue(5)]
		[Description("Width of button's border in pressed state")]
		public int PushDepth
		{
			get { return this.pushDepth; }
			set
			{
				if (this.pushDepth != value)
				{
					this.pushDepth = value;
					this.Invalidate();
					this.OnPushDepthChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the PushDepth property changed")]
		public event EventHandler PushDepthChanged;

		protected virtual void OnPushDepthChanged(EventArgs e)
		{
			if (this.PushDepthChanged != null)
			{
				this.PushDepthChanged(this, e);
			}
		}
		#endregion PushDepth

		/// <summary>
		/// The base paints first, so anything it draws lies under the button face and caption.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint(pe);
			this.Draw(pe.Graphics, pe.ClipRectangle);
		}

		#region implementation

		protected void Draw(Graphics g, Rectangle r)
		{
			Rectangle rect = this.DisplayRectangle;
			// Shrinking by one keeps the right and bottom outline strokes inside the control. A
			// 96x40 button therefore draws a 95x39 shape.
			rect.Width -= 1;
			rect.Height -= 1;
			// The container saves the graphics state, so EndContainer undoes both the antialias
			// mode and the clip set in the pressed branch.
			System.Drawing.Drawing2D.GraphicsContainer container = g.BeginContainer();
			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
			if (this.FlatStyle == FlatStyle3D.Normal || this.Pressed || this.Highlighted)
			{
				if (!this.Pressed)
				{
					Painter.FillShapeButton(g, rect, this.FaceStyle, this.Shape, this.GetColor(), false);
					Painter.DrawShape(g, rect, this.Shape, this.GetBorderColor());
				}
				else
				{
					// The whole shape is filled with DimGray first, so the strip the shifted face
					// uncovers at the top and left looks like a recess.
					Painter.FillShape(g, rect, this.Shape, Brushes.DimGray);
					System.Drawing.Drawing2D.GraphicsPath path = ShapeGenerator.GenerateShape(this.Shape, rect);
					// The clip is set to the unshifted outline, so the shifted face is cut off
					// there. With the default 95x39 rectangle and depth 5, the face moves to (5,5)
					// and its lower-right part beyond the outline is hidden.
					g.SetClip(path);
					rect.X += this.pushDepth;
					rect.Y += this.pushDepth;
					Painter.FillShapeButton(g, rect, this.FaceStyle, this.Shape, this.GetColor(), false);
					Painter.DrawShape(g, rect, this.Shape, this.GetBorderColor());
				}
			}
			g.EndContainer(container);
			// Runs after EndContainer, so the caption is neither clipped nor forced to antialias.
			// It receives the shifted rectangle, so a pressed caption moves by pushDepth along
			// with the face.
			this.DrawCaption(g, rect);
		}

		#endregion implementation
	}
	#endregion Push3DButton

	#region RadioButton

	/// <summary>
	/// Paints a 14x14 mark area at the left, then an optional image, then the text. The Shape and
	/// state colours apply only to the small mark.
	/// </summary>
	[ToolboxBitmap(typeof(RadioButton))]
	public class RadioButton : ShapeButtonBase
	{
		#region fields

		private Color pinColor = Color.Red;
		private ShapeKinds pinShape = ShapeKinds.Ellipse;
		/// <summary>
		/// Only UpDown is tested. With UpDown the pin and its stem show at rest; with any other
		/// value the pin appears only while pressed.
		/// </summary>
		private RadioButtonStyle buttonStyle = RadioButtonStyle.UpDown;
		#endregion fields

		#region PinColor

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "Red")]
		[Description("Pin button color")]
		public Color PinColor
		{
			get { return this.pinColor; }
			set
			{
				if (this.pinColor != value)
				{
					this.pinColor = value;
					this.Invalidate();
					this.OnPinColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the PinColor property changed")]
		public event EventHandler PinColorChanged;

		protected virtual void OnPinColorChanged(EventArgs e)
		{
			if (this.PinColorChanged != null)
			{
				this.PinColorChanged(this, e);
			}
		}
		#endregion PinColor

		#region PinShape

		[Category("Appearance")]
		[DefaultValue(ShapeKinds.Ellipse)]
		[Description("Button pinShape")]
		public ShapeKinds PinShape
		{
			get { return this.pinShape; }
			set
			{
				if (this.pinShape != value)
				{
					this.pinShape = value;
					this.Invalidate();
					this.OnPinShapeChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the PinShape property changed")]
		public event EventHandler PinShapeChanged;

		protected virtual void OnPinShapeChanged(EventArgs e)
		{
			if (this.PinShapeChanged != null)
			{
				this.PinShapeChanged(this, e);
			}
		}
		#endregion PinShape

		#region ButtonStyle

		[Category("Appearance")]
		[DefaultValue(RadioButtonStyle.UpDown)]
		[Description("Button style")]
		public RadioButtonStyle ButtonStyle
		{
			get { return this.buttonStyle; }
			set
			{
				if (this.buttonStyle != value)
				{
					this.buttonStyle = value;
					this.Invalidate();
					this.OnButtonStyleChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ButtonStyle property changed")]
		public event EventHandler ButtonStyleChanged;

		protected virtual void OnButtonStyleChanged(EventArgs e)
		{
			if (this.ButtonStyleChanged != null)
			{
				this.ButtonStyleChanged(this, e);
			}
		}
		#endregion ButtonStyle

		/// <summary>
		/// This control paints its own text, so a text change must force a repaint.
		/// </summary>
		protected override void OnTextChanged(EventArgs e)
		{
			this.Invalidate();
			base.OnTextChanged (e);
		}

		#region implementation

		protected override System.Drawing.Size DefaultSize
		{
			get { return new Size(128, 24); }
		}

		/// <summary>
		/// Positions are computed from the 14x14 rectangle passed in at x=2. The mark is 10x10 at
		/// (6, top) in the top-right corner, and the pin is 8x8 at (2, top+8) in the lower left.
		/// </summary>
		private void DrawMark(Graphics g, Rectangle rect)
		{
			int markSize = 10;
			int pinSize = 8;
			Rectangle markRect = new Rectangle(rect.Right - markSize, rect.Top, markSize, markSize);
			Rectangle pinRect = new Rectangle(rect.Left, rect.Top + pinSize, pinSize, pinSize);

			if (this.Pressed)
			{
				// Pressing moves the pin to (7, top+1), inside the 10x10 mark, so the pin looks
				// pushed into it.
				pinRect.X += 5;
				pinRect.Y -= 7;
			}

			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;

			if (this.FlatStyle == FlatStyle3D.Normal || this.Pressed || this.Highlighted)
			{
				Painter.FillShape(g, markRect, this.Shape, GetColor());
				Painter.DrawShape(g, markRect, this.Shape, GetBorderColor());
			}

			if (this.Pressed || this.buttonStyle == RadioButtonStyle.UpDown)
			{
				if (!this.Pressed)
				{
					// Only drawn at rest: three lines from the mark centre (11, top+5) to the pin
					// centre (6, top+12) and to points one pixel either side of it. Together they
					// form a thicker stem.
					g.DrawLine(new Pen(Color.DarkGray, 1f), markRect.Left + markRect.Width / 2, markRect.Top + markRect.Height / 2, pinRect.Left + pinRect.Width / 2, pinRect.Top + pinRect.Height / 2);
					g.DrawLine(new Pen(Color.DarkGray, 1f), markRect.Left + markRect.Width / 2, markRect.Top + markRect.Height / 2, pinRect.Left + pinRect.Width / 2 - 1, pinRect.Top + pinRect.Height / 2 - 1);
					g.DrawLine(new Pen(Color.DarkGray, 1f), markRect.Left + markRect.Width / 2, markRect.Top + markRect.Height / 2, pinRect.Left + pinRect.Width / 2 + 1, pinRect.Top + pinRect.Height / 2 + 1);
				}

				// The pin is drawn after the stem so it covers the end of the stem.
				Painter.FillShape3D(g, pinRect, this.PinShape, this.PinColor, false);
			}
			// This method changes the caller's Graphics without a container, so it restores the
			// Default mode before Draw renders the text.
			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default;
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint(pe);
			this.Draw(pe.Graphics, pe.ClipRectangle);
		}

		private void Draw(System.Drawing.Graphics g, Rectangle r)
		{
			// Roughly centres the mark vertically. At the default height of 24, top is 7 and the
			// mark area spans y 7 to 21.
			int top = this.Height / 2 - 5;
			this.DrawMark(g, new Rectangle(2, top, 14, 14));

			// Content starts at x=18, two pixels right of the mark area, which ends at x=16.
			int left = 18;
			StringFormat sf = new StringFormat();
			sf.Alignment = StringAlignment.Near;
			sf.LineAlignment = StringAlignment.Center;
			sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
			// Image takes precedence over ImageList. An ImageIndex outside the list draws no image
			// and leaves left unchanged.
			if (this.Image != null)
			{
				int x = left;
				int y = this.Height / 2 - this.Image.Size.Height / 2;
				g.DrawImage(this.Image, x, y);
				// Each image is centred vertically and pushes the text right by its width plus a
				// 2-pixel gap.
				left += this.Image.Size.Width + 2;
			}
			else if (this.ImageList != null && this.ImageIndex >= 0 && this.ImageIndex < this.ImageList.Images.Count)
			{
				int x = left;
				int y = this.Height / 2 - this.ImageList.ImageSize.Height / 2;
				this.ImageList.Draw(g, x, y, this.ImageIndex);
				left += this.ImageList.ImageSize.Width + 2;
			}
			// The text fills from left to the right edge at full height, so the Center line
			// alignment centres it vertically. HotkeyPrefix.Show turns an ampersand into an
			// underlined mnemonic.
			Rectangle textRect = new Rectangle(left, 0, this.Width - left, this.Height);
			Painter.PaintText3D(g, this.Text, this.Text3D, this.Font, new SolidBrush(this.ForeColor), textRect, sf);
			this.DrawSelect(g);
		}

		#endregion implementation
	}
	#endregion RadioButton

	#region ShadowButton
	/// <summary>
	/// Paints the face shrunk by ShadowDepth, with a filled copy of the shape offset down and right
	/// behind it as the shadow.
	/// </summary>
	[ToolboxBitmap(typeof(ShadowButton))]
	public class ShadowButton : ShapeButtonBase
	{
		#region fields

		/// <summary>
		/// Used twice: how far the shadow is offset and how much the face shrinks to make room for
		/// it.
		/// </summary>
		private int shadowDepth = 5;
		/// <summary>
		/// How far the face moves toward the shadow while pressed. It is measured separately from
		/// the shadow offset.
		/// </summary>
		private int pressShadowDepth = 3;
		private Color shadowColor = Color.DarkGray;
		private Color shadowHighlightColor = Color.SlateGray;
		#endregion fields

		#region ShadowDepth

		[Category("Appearance")]
		[DefaultValue(5)]
		[Description("Gets and sets the depth of the shadow.")]
		public int ShadowDepth
		{
			get { return this.shadowDepth; }
			set
			{
				if (this.shadowDepth != value)
				{
					this.shadowDepth = value;
					this.Invalidate();
					this.OnShadowDepthChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ShadowDepth property changed")]
		public event EventHandler ShadowDepthChanged;

		protected virtual void OnShadowDepthChanged(EventArgs e)
		{
			if (this.ShadowDepthChanged != null)
			{
				this.ShadowDepthChanged(this, e);
			}
		}
		#endregion ShadowDepth

		#region PressShadowDepth

		[Category("Appearance")]
		[DefaultValue(5)]
		[Description("Gets and sets the depth of the shadow for press state.")]
		public int PressShadowDepth
		{
			get { return this.pressShadowDepth; }
			set
			{
				if (this.pressShadowDepth != value)
				{
					this.pressShadowDepth = value;
					this.Invalidate();
					this.OnPressShadowDepthChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the PressShadowDepth property changed")]
		public event EventHandler PressShadowDepthChanged;

		protected virtual void OnPressShadowDepthChanged(EventArgs e)
		{
			if (this.PressShadowDepthChanged != null)
			{
				this.PressShadowDepthChanged(this, e);
			}
		}
		#endregion PressShadowDepth

		#region ShadowColor

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "DarkGray")]
		[Description("Shadow button color")]
		public Color ShadowColor
		{
			get { return this.shadowColor; }
			set
			{
				if (this.shadowColor != value)
				{
					this.shadowColor = value;
					this.Invalidate();
					this.OnShadowColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ShadowColor property changed")]
		public event EventHandler ShadowColorChanged;

		protected virtual void OnShadowColorChanged(EventArgs e)
		{
			if (this.ShadowColorChanged != null)
			{
				this.ShadowColorChanged(this, e);
			}
		}
		#endregion ShadowColor

		#region ShadowHighlightColor

		[Category("Appearance")]
		[DefaultValue(typeof(Color), "SlateGray")]
		[Description("ShadowHighlight button color")]
		public Color ShadowHighlightColor
		{
			get { return this.shadowHighlightColor; }
			set
			{
				if (this.shadowHighlightColor != value)
				{
					this.shadowHighlightColor = value;
					this.Invalidate();
					this.OnShadowHighlightColorChanged(new EventArgs());
				}
			}
		}

		[Category("Property Changed")]
		[Description("Occurs when the ShadowHighlightColor property changed")]
		public event EventHandler ShadowHighlightColorChanged;

		protected virtual void OnShadowHighlightColorChanged(EventArgs e)
		{
			if (this.ShadowHighlightColorChanged != null)
			{
				this.ShadowHighlightColorChanged(this, e);
			}
		}
		#endregion ShadowHighlightColor

		#region implementation

		/// <summary>
		/// Only the highlight state changes the shadow colour; pressing does not.
		/// </summary>
		private Color GetShadowColor()
		{
			if (this.Highlighted)
			{
				return this.ShadowHighlightColor;
			}
			return this.ShadowColor;
		}

		private void DrawShape(Graphics g, Rectangle rect)
		{
			Painter.FillShapeButton(g, rect, this.FaceStyle, this.Shape, this.GetColor(), false);
			Painter.DrawShape(g, rect, this.Shape, this.GetBorderColor());
		}

		private void DrawShadow(Graphics g, Rectangle rect)
		{
			Painter.FillShape(g, rect, this.Shape, this.GetShadowColor());
		}

		private void DrawFace(Graphics g)
		{
			Rectangle rect = this.DisplayRectangle;
			// As in Push3DButton, shrinking by one keeps the right and bottom strokes inside the
			// control.
			rect.Width -= 1;
			rect.Height -= 1;

			// With the default 95x39 rectangle and depth 5, the face rect1 is (0,0,90,34) and the
			// shadow rect2 is (5,5,90,34).
			Rectangle rect1 = rect;
			rect1.Width -= this.shadowDepth;
			rect1.Height -= this.shadowDepth;

			Rectangle rect2 = rect1;
			rect2.X += this.shadowDepth;
			rect2.Y += this.shadowDepth;

			if (this.FlatStyle == FlatStyle3D.Normal || Pressed || Highlighted)
			{
				if (this.Pressed)
				{
					// When pressed with the default depth 3, the face moves to (3,3) and covers
					// more of the shadow. The shadow itself stays where it was.
					rect1.X += this.pressShadowDepth;
					rect1.Y += this.pressShadowDepth;
				}
				g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
				// The shadow is painted before the face so the face overlaps it.
				this.DrawShadow(g, rect2);
				this.DrawShape(g, rect1);
				g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.Default;
			}

			// The caption is drawn even when the flat style skips the shape, and it uses rect1, so
			// it shifts with a pressed face.
			this.DrawCaption(g, rect1);
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			// The face is painted before base.OnPaint, so whatever the base paints goes on top.
			// This is the reverse of the order used by the other two buttons.
			this.DrawFace(pe.Graphics);
			base.OnPaint(pe);
		}
		#endregion implementation
	}
	#endregion ShadowButton
}
