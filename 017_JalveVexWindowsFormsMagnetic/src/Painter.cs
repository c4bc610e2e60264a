/*
 * Static drawing helpers for this namespace's controls: text with offset shadow and highlight,
 * rectangular bevel borders, colour scaling, and outlining or filling shapes. Each shape method
 * gets a path for the ShapeKinds value and rectangle from ShapeGenerator.GenerateShape, then draws
 * or fills it. The Color overloads wrap the colour in a new pen or solid brush and pass it to the
 * pen or brush version. FillShapeButton chooses a flat, linear-gradient or path-gradient fill, and
 * both gradient fills get their darker colour from ScaleColor. No state is kept between calls.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Drawing2D;

namespace JalveVex.Windows.Forms.Magnetic
{
        internal class Painter
	{
		/// <summary>
		/// Draws the text up to three times, back to front: the shadow shifted 2 px right and down,
		/// then the highlight shifted 1 px, then the text at txtRect, so each later pass covers
		/// most of the one before. With both flags off, only the last pass runs.
		/// </summary>
		public static void PaintText3D(Graphics g, string text, Text3D text3D, Font font, Brush brush, Rectangle txtRect, StringFormat format)
		{
			if(text3D.Shadow)
			{
				Rectangle shadowRect = new Rectangle(
					new Point(txtRect.X+2, txtRect.Y+2),
					txtRect.Size);
				g.DrawString(text,font, new SolidBrush(text3D.ShadowColor), shadowRect, format);
			}
			if(text3D.Highlight)
			{
				Rectangle highlightRect = new Rectangle(
					new Point(txtRect.X+1, txtRect.Y+1),
					txtRect.Size);
				g.DrawString(text,font, new SolidBrush(text3D.HighlightColor), highlightRect, format);
			}
			g.DrawString(text,font, brush, txtRect, format);
		}

		/// <summary>
		/// Draws a one-pixel frame with one pen on the left and top edges and another on the right
		/// and bottom; None draws nothing. The far corner is Location plus Size, so the lines land
		/// on X+Width and Y+Height, one pixel past the rectangle's last column and row.
		/// </summary>
		public static void PaintBevel(Graphics g, BevelStyles style, Rectangle rect)
		{
			if(style!=BevelStyles.None)
			{
				Point p1 = rect.Location;
				Point p2 = rect.Location+rect.Size;
				Pen light = SystemPens.ControlLightLight;
				Pen dark = SystemPens.ControlDark;
				// Black stays in use for any style the switch does not list.
				Pen left = Pens.Black;
				Pen right = Pens.Black;
				switch(style)
				{
					case BevelStyles.Flat:
						left = dark;
						right = dark;
						break;
					case BevelStyles.Single:
						left = Pens.Black;
						right = Pens.Black;
						break;
					case BevelStyles.Double:
						left = Pens.Black;
						right = Pens.Black;
						break;
					case BevelStyles.Lowered:
						left = dark;
						right = light;
						break;
					case BevelStyles.Raised:
						left = light;
						right = dark;
						break;
					case BevelStyles.DoubleLowered:
						left = dark;
						right = light;
						break;
					case BevelStyles.DoubleRaised:
						left = light;
						right = dark;
						break;
					case BevelStyles.FrameLowered:
						left = dark;
						right = light;
						break;
					case BevelStyles.FrameRaised:
						left = light;
						right = dark;
						break;
				}
				g.DrawLine(left, p1.X, p1.Y, p1.X, p2.Y);
				g.DrawLine(left, p1.X, p1.Y, p2.X, p1.Y);
				g.DrawLine(right, p1.X, p2.Y, p2.X, p2.Y);
				g.DrawLine(right, p2.X, p1.Y, p2.X, p2.Y);
				// These five styles add a second frame 1 px inside the first. Frame styles swap
				// the pens for that inner pass, so FrameLowered is dark/light outside and
				// light/dark inside. The Double styles keep the same pens, which gives a two-pixel
				// edge.
				if (style == BevelStyles.Double ||
					style == BevelStyles.DoubleLowered ||
					style == BevelStyles.DoubleRaised ||
					style == BevelStyles.FrameLowered ||
					style == BevelStyles.FrameRaised)
				{
					if(style == BevelStyles.FrameLowered ||
						style == BevelStyles.FrameRaised)
					{
						Pen tmp = left;
						left = right;
						right = tmp;
					}
					p1.X+=1;
					p1.Y+=1;
					p2.X-=1;
					p2.Y-=1;
					g.DrawLine(left, p1.X, p1.Y, p1.X, p2.Y);
					g.DrawLine(left, p1.X, p1.Y, p2.X, p1.Y);
					g.DrawLine(right, p1.X, p2.Y, p2.X, p2.Y);
					g.DrawLine(right, p2.X, p1.Y, p2.X, p2.Y);
				}
			}
		}

		/// <summary>
		/// Multiplies each RGB channel by scale, truncates, and clamps only the top: with scale
		/// 1.5, R 200 gives 300, which is clamped to 255. Alpha is not carried over, so the result
		/// is opaque. Scale is expected to be zero or more, because Color.FromArgb rejects a
		/// negative channel.
		/// </summary>
		public static Color ScaleColor(Color sourceColor, float scale)
		{
			int r = (int)(sourceColor.R * scale);
			int g = (int)(sourceColor.G * scale);
			int b = (int)(sourceColor.B * scale);
			if(r>255)
				r = 255;
			if(g>255)
				g = 255;
			if(b>255)
				b = 255;
			return Color.FromArgb(r,g,b);
		}

		public static void DrawShape(Graphics g, Rectangle rect, ShapeKinds shape, Pen pen)
		{
			GraphicsPath gp = ShapeGenerator.GenerateShape(shape, rect);
			g.DrawPath(pen, gp);
		}

		public static void DrawShape(Graphics g, Rectangle rect, ShapeKinds shape, Color color)
		{
			DrawShape(g, rect, shape, new Pen(color));
		}

		public static void FillShape(Graphics g, Rectangle rect, ShapeKinds shape, Brush brush)
		{
			GraphicsPath gp = ShapeGenerator.GenerateShape(shape, rect);
			g.FillPath(brush, gp);
		}
		public static void FillShape(Graphics g, Rectangle rect, ShapeKinds shape, Color color)
		{
			FillShape(g, rect, shape, new SolidBrush(color));
		}

		/// <summary>
		/// Vertical gradient across rect between the colour and the same colour at 0.6 per channel,
		/// for example (200,100,50) to (120,60,30). Without invert, the full colour is at the top;
		/// invert puts the darker end on top.
		/// </summary>
		public static void FillShapeGradient(Graphics g, Rectangle rect, ShapeKinds shape, Color color, bool invert)
		{
			Brush brush;
			if(invert)
				brush = new LinearGradientBrush(rect, 
				ScaleColor(color, 0.6F), color, LinearGradientMode.Vertical);
			else
				brush = new LinearGradientBrush(rect, 
				color, ScaleColor(color, 0.6F), LinearGradientMode.Vertical);
			
			FillShape(g, rect, shape, brush);
		}

		/// <summary>
		/// Path-gradient fill with the colour at the centre and half of it at the edge. The
		/// gradient path is an enlarged, shifted copy of rect, so the bright centre lies off the
		/// shape's middle. For a 100×100 rect at 0,0, invert gives a 200×200 path at (-20,-20)
		/// centred at (80,80). Otherwise the path is 185×185 at (-60,-60), centred at (32.5,32.5).
		/// </summary>
		public static void FillShape3D(Graphics g, Rectangle rect, ShapeKinds shape, Color color, bool invert)
		{
			Rectangle newRect = rect;
			Rectangle brectr = newRect;
			if(invert)
			{
				newRect.X-=(int)((float)newRect.Width*0.2F);
				newRect.Y-=(int)((float)newRect.Height*0.2F);
				newRect.Height=(int)((float)newRect.Height*2.0F);
				newRect.Width=(int)((float)newRect.Width*2.0F);
			}
			else
			{
				newRect.X-=(int)((float)newRect.Width*0.6F);
				newRect.Y-=(int)((float)newRect.Height*0.6F);
				newRect.Height=(int)((float)newRect.Height*1.85F);
				newRect.Width=(int)((float)newRect.Width*1.85F);
			}
			
			// Only Ellipse keeps its own outline for the gradient path; every other shape uses a
			// rectangle.
			ShapeKinds exShape = ShapeKinds.Rectangle;
			if(shape == ShapeKinds.Ellipse)
				exShape = ShapeKinds.Ellipse;
			GraphicsPath gp = ShapeGenerator.GenerateShape(exShape, newRect);
			PathGradientBrush pgb = new PathGradientBrush(gp);
			pgb.CenterColor = color;
			pgb.SurroundColors = new Color[]{ScaleColor(color, 0.5F)};
			FillShape(g, rect, shape, pgb);
		}

		public static void FillShapeButton(Graphics g, Rectangle rect, ButtonFaceStyle style, 
			ShapeKinds shape, Color color, bool invert)
		{
			// Style values other than these three draw nothing.
			switch(style)
			{
				case ButtonFaceStyle.Flat:
					Painter.FillShape(g, rect, shape, color);
					break;

				case ButtonFaceStyle.Gradient:
					Painter.FillShapeGradient(g,rect, shape, color, invert);
					break;

				case ButtonFaceStyle.Gradient3D:
					Painter.FillShape3D(g,rect, shape, color, invert);
					break;
			}
		}
	}
}
