/*
 * Draws two shaped Windows Forms buttons and builds closed outlines for a set of shape kinds. Both
 * button classes take a box one pixel smaller than the display rectangle and fill and stroke it
 * through Painter with the current Shape, FaceStyle and colors. They then hand a text area to
 * DrawCaption. Shape3DButton also insets a second box by BorderWidth and refills it while pressed,
 * so a ring of the outer fill remains as a border. ShapeGenerator turns a ShapeKinds value and a
 * rectangle into a closed GraphicsPath, and its two private helpers return the point lists for the
 * arrow families.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Design;

namespace JalveVex.Windows.Forms.Magnetic
{
	/// <summary>
	/// Shape button with a 3D border in pressed state.
	/// </summary>
	[ToolboxBitmap(typeof(Shape3DButton))]
	public class Shape3DButton : ShapeButtonBase
	{
		#region Properties

		/// <summary>
		/// Width of button's border in pressed state
		/// </summary>
		[Category("Appearance"), 
		DefaultValue(5), 
		Description("Width of button's border in pressed state")]
		public int BorderWidth
		{
			get { return borderWidth; }
			set 
			{ 
				// The check stops a repeated assignment of the same width from causing a repaint
				// or raising BorderWidthChanged.
				if ( borderWidth != value ) 
				{
					borderWidth = value;

					// Invalidate queues a repaint, so the next OnPaint draws the ring at the new
					// width.
					Invalidate();
					// To be compatible with the standard .NET controls
					this.OnBorderWidthChanged(new EventArgs());
				}
			}
		}
		/// <summary>
		/// Ring thickness in pixels. Draw subtracts twice this from each inner dimension, so a
		/// 100x40 display rectangle with the default 5 gives an inner box of 89x29 at (5,5).
		/// Nothing limits the value, and more than half the button size gives negative inner sizes.
		/// </summary>
		private int borderWidth = 5;

		/// <summary>
		/// Occurs when the BorderWidth property changed.
		/// </summary>
		[Description("Occurs when the BorderWidth property changed"),
		Category("Property Changed")]
		public event EventHandler BorderWidthChanged;

		/// <summary>
		/// Occurs when the BorderWidth property changed.
		/// </summary>
		protected virtual void OnBorderWidthChanged(EventArgs e)
		{
			// The event field is null when nothing is subscribed, so it is checked before it is
			// invoked.
			if (BorderWidthChanged != null)
				// Invokes the delegates.
				BorderWidthChanged(this, e);
		}
		#endregion

		#region Implementation

		protected override void OnPaint(PaintEventArgs pe) 
		{
			// Draw runs before base.OnPaint, so anything the base class paints lands on top of the
			// shape.
			Draw(pe.Graphics, pe.ClipRectangle);
			base.OnPaint( pe );
		}

		protected void Draw(Graphics g, Rectangle r) 
		{
			// The box is shrunk by one so an outline stroked along its right and bottom edges
			// stays inside the control. For a 100x40 control the box spans 0..99 by 0..39.
			Rectangle outerRectangle = this.DisplayRectangle;
			outerRectangle.Width--;
			outerRectangle.Height--;

			// The inner box is the outer one inset by borderWidth on all four sides. It is the
			// pressed face area and, in every state, the caption area.
			Rectangle innerRectangle = outerRectangle;
			innerRectangle.X+=borderWidth;
			innerRectangle.Y+=borderWidth;
			innerRectangle.Width-=borderWidth*2;
			innerRectangle.Height-=borderWidth*2;

			// The container scopes the antialias mode to the shape drawing. EndContainer restores
			// the earlier settings before the caption and selection are drawn.
			GraphicsContainer oldState=g.BeginContainer();
			g.SmoothingMode = SmoothingMode.AntiAlias;

			// In the flat style the face and outline are painted only while pressed or
			// highlighted, so an idle flat button shows just its caption and selection.
			if ((this.FlatStyle == FlatStyle3D.Normal) || Pressed || Highlighted)
			{
                Painter.FillShapeButton(g, outerRectangle, FaceStyle, Shape, GetColor(), false);
				Painter.DrawShape(g, outerRectangle, Shape, GetBorderColor());
			}

			// When pressed, only the inner box is refilled, with the last argument true, over the
			// fill just drawn. This leaves a borderWidth-wide ring of the outer fill, and the
			// outer outline is stroked again on top.
			if (this.Pressed)
			{
                Painter.FillShapeButton(g, innerRectangle, FaceStyle, Shape, GetColor(), true);
				Painter.DrawShape(g, outerRectangle, Shape, GetBorderColor());
			}
			g.EndContainer(oldState);
			// While pressed, the caption box moves 2 pixels right and down, e.g. from (5,5) to
			// (7,7) with the default border, so the text appears to sink with the face.
			if (this.Pressed) 
			{
				innerRectangle.X += 2;
				innerRectangle.Y += 2;
			}
			DrawCaption(g, innerRectangle);
			DrawSelect(g);
		}	


		#endregion
	}
	#region ShapeButton

    /// <summary>
	/// Summary description for ShapeButton.
	/// </summary>
	[ToolboxBitmap(typeof(ShapeButton))]
	public class ShapeButton : ShapeButtonBase
	{
		/// <summary>
		/// This is the single-layer variant. One box, one pixel smaller than the display rectangle,
		/// serves as face, outline and caption area. Pressed goes straight to the fill call instead
		/// of triggering a second inset fill.
		/// </summary>
		private void Draw(System.Drawing.Graphics g) 
		{
			Rectangle rect = this.DisplayRectangle;
			rect.Width--;
			rect.Height--;

			if (this.FlatStyle == FlatStyle3D.Normal || this.Pressed || this.Highlighted)
			{
				// Smoothing is raised only around the shape and then set to Default rather than to
				// the prior mode. Whenever the shape is drawn, the caption is therefore drawn with
				// Default smoothing.
				g.SmoothingMode = SmoothingMode.HighQuality;
                Painter.FillShapeButton(g, rect, FaceStyle, Shape, GetColor(), Pressed);
				Painter.DrawShape(g, rect, Shape, GetBorderColor());
				
				g.SmoothingMode = SmoothingMode.Default;
			}

			DrawCaption(g, rect);
		}



		protected override void OnPaint(PaintEventArgs pe) 
		{
			// The shape is drawn before base.OnPaint, so the base class's painting ends up above
			// it.
			Draw(pe.Graphics);
			base.OnPaint( pe );
		}
	}
    #endregion ShapeButton

    #region Shapes

	/// <summary>
	/// Summary description for ShapeGenerator.
	/// </summary>
	public class ShapeGenerator
	{
		/// <summary>
		/// Builds the seven-point outline of a shaft-and-head arrow. For left and right arrows the
		/// shaft is trimmed by 30% of the height at top and bottom, and the head is half the
		/// smaller side deep; up and down use 30% of the width instead. For RightArrow in a 100x40
		/// box, arrowendlen is 12 and arrowendwidth is 20, giving
		/// (0,12),(0,28),(80,28),(80,40),(100,20),(80,0),(80,12). Any other kind returns null.
		/// </summary>
		private static PointF[] Arrow(Rectangle rectangle, ShapeKinds shape)
		{
			// Float coordinates keep the fractions produced by halving and by the 0.3 factor.
			RectangleF r = rectangle; // convert to floats
			float arrowendlen, arrowendwidth;

			switch(shape)
			{
				case ShapeKinds.RightArrow:
					arrowendlen =  r.Height * 0.3f;
					arrowendwidth = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts=new PointF[7];
					pts[0] = new PointF(r.X, r.Y + arrowendlen);
					pts[1] = new PointF(r.X, r.Y + r.Height - arrowendlen);
					pts[2] = new PointF(r.X + r.Width - arrowendwidth, r.Y + r.Height - arrowendlen);
					pts[3] = new PointF(r.X + r.Width - arrowendwidth, r.Y + r.Height);
					pts[4] = new PointF(r.X + r.Width, r.Y + r.Height / 2);
					pts[5] = new PointF(r.X + r.Width - arrowendwidth, r.Y);
					pts[6] = new PointF(r.X + r.Width - arrowendwidth, r.Y + arrowendlen);
					return pts;
					
					
				case ShapeKinds.LeftArrow:
					arrowendlen =  r.Height * 0.3f;
					arrowendwidth = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts1=new PointF[7];
					pts1[0] = new PointF(r.X + r.Width, r.Y + arrowendlen);
					pts1[1] = new PointF(r.X + r.Width, r.Y + r.Height - arrowendlen);
					pts1[2] = new PointF(r.X + arrowendwidth, r.Y + r.Height - arrowendlen);
					pts1[3] = new PointF(r.X + arrowendwidth, r.Y + r.Height);
					pts1[4] = new PointF(r.X , r.Y + r.Height / 2);
					pts1[5] = new PointF(r.X + arrowendwidth, r.Y);
					pts1[6] = new PointF(r.X + arrowendwidth, r.Y + arrowendlen);
					return pts1;
															
				case ShapeKinds.DownArrow:
					arrowendlen =  r.Width * 0.3f;
					arrowendwidth = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts2=new PointF[7];
					pts2[0] = new PointF(r.X + arrowendlen, r.Y );
					pts2[1] = new PointF(r.X + r.Width - arrowendlen, r.Y);
					pts2[2] = new PointF(r.X + r.Width - arrowendlen, r.Y + r.Height - arrowendwidth);
					pts2[3] = new PointF(r.X + r.Width, r.Y + r.Height - arrowendwidth);
					pts2[4] = new PointF(r.X + r.Width/2, r.Y + r.Height );
					pts2[5] = new PointF(r.X, r.Y + r.Height - arrowendwidth);
					pts2[6] = new PointF(r.X + arrowendlen, r.Y + r.Height - arrowendwidth);
					return pts2;

				case ShapeKinds.UpArrow:
					arrowendlen =  r.Width * 0.3f;
					arrowendwidth = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts3=new PointF[7];
					pts3[0] = new PointF(r.X + arrowendlen, r.Y + r.Height );
					pts3[1] = new PointF(r.X + r.Width - arrowendlen, r.Y + r.Height);
					pts3[2] = new PointF(r.X + r.Width - arrowendlen, r.Y + arrowendwidth );
					pts3[3] = new PointF(r.X + r.Width, r.Y + arrowendwidth);
					pts3[4] = new PointF(r.X + r.Width/2, r.Y );
					pts3[5] = new PointF(r.X, r.Y + arrowendwidth);
					pts3[6] = new PointF(r.X + arrowendlen, r.Y + arrowendwidth);
					return pts3;
				default:
					return null;
			}
		}

		/// <summary>
		/// Builds a five-point box with one pointed end whose depth is half the smaller side. For
		/// RightRectArrow in a 100x40 box the depth is 20, giving
		/// (0,0),(0,40),(80,40),(100,20),(80,0). Any other kind returns null.
		/// </summary>
		private static PointF[] RectArrow(Rectangle rectangle, ShapeKinds shape)
		{
			RectangleF r = rectangle; // convert to floats
			float arrowendlen;

			switch(shape)
			{
				case ShapeKinds.RightRectArrow:
					arrowendlen = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts=new PointF[5];
					pts[0] = new PointF(r.X, r.Y);
					pts[1] = new PointF(r.X, r.Y + r.Height);
					pts[2] = new PointF(r.X + r.Width-arrowendlen, r.Y + r.Height);
					pts[3] = new PointF(r.X + r.Width, r.Y + r.Height / 2);
					pts[4] = new PointF(r.X + r.Width-arrowendlen, r.Y);
					return pts;
					
					
				case ShapeKinds.LeftRectArrow:
					arrowendlen = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts1=new PointF[5];
					pts1[0] = new PointF(r.X + r.Width, r.Y);
					pts1[1] = new PointF(r.X + r.Width, r.Y + r.Height);
					pts1[2] = new PointF(r.X + arrowendlen, r.Y + r.Height);
					pts1[3] = new PointF(r.X , r.Y + r.Height / 2);
					pts1[4] = new PointF(r.X + arrowendlen, r.Y);
					return pts1;
															
				case ShapeKinds.DownRectArrow:
					arrowendlen = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts2=new PointF[5];
					pts2[0] = new PointF(r.X, r.Y );
					pts2[1] = new PointF(r.X + r.Width, r.Y);
					pts2[2] = new PointF(r.X + r.Width, r.Y + r.Height - arrowendlen);
					pts2[3] = new PointF(r.X + r.Width/2, r.Y + r.Height );
					pts2[4] = new PointF(r.X, r.Y + r.Height - arrowendlen);
					return pts2;

				case ShapeKinds.UpRectArrow:
					arrowendlen = Math.Min(r.Height/2, r.Width/2);
					PointF[] pts3=new PointF[5];
					pts3[0] = new PointF(r.X, r.Y + r.Height );
					pts3[1] = new PointF(r.X + r.Width, r.Y + r.Height);
					pts3[2] = new PointF(r.X + r.Width, r.Y + arrowendlen);
					pts3[3] = new PointF(r.X + r.Width/2, r.Y );
					pts3[4] = new PointF(r.X, r.Y + arrowendlen);
					return pts3;
				default:
					return null;
			}
		}

		/// <summary>
		/// Returns a new closed path for the kind, sized to the rectangle, and the caller owns it.
		/// Every ShapeKinds value has a case, including the aliases, since they share values. An
		/// integer outside the enum matches no case and yields an empty path rather than an
		/// exception.
		/// </summary>
		public static GraphicsPath GenerateShape(ShapeKinds shape, Rectangle rectangle)
		{
			RectangleF r = rectangle; // convert to floats
			float rre;
			GraphicsPath gp = new GraphicsPath();

			switch(shape)
			{
				case ShapeKinds.Rectangle:
					gp.AddRectangle(rectangle);
					break;

				case ShapeKinds.Ellipse:
					gp.AddEllipse(rectangle);
					break;
				// The vertices sit at the midpoints of the four sides.
				case ShapeKinds.Diamond:
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
					                         new PointF(r.X + r.Width/2,r.Y),
					                         new PointF(r.X , r.Y + r.Height/2),
											 new PointF(r.X + r.Width/2, r.Y + r.Height),
					                         new PointF(r.X + r.Width, r.Y + r.Height/2)});
					gp.CloseFigure();
					break;
				// Each arrow case passes its own kind on, so the helpers' null result is never
				// reached from here.
				case ShapeKinds.RightArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.Arrow(rectangle, shape));
					gp.CloseFigure();
					break;
				case ShapeKinds.LeftArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.Arrow(rectangle, shape));
					gp.CloseFigure();
					break;	
				case ShapeKinds.UpArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.Arrow(rectangle, shape));
					gp.CloseFigure();
					break;
				case ShapeKinds.DownArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.Arrow(rectangle, shape));
					gp.CloseFigure();
					break;


				case ShapeKinds.RightRectArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.RectArrow(rectangle, shape));
					gp.CloseFigure();
					break;
				case ShapeKinds.LeftRectArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.RectArrow(rectangle, shape));
					gp.CloseFigure();
					break;	
				case ShapeKinds.UpRectArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.RectArrow(rectangle, shape));
					gp.CloseFigure();
					break;
				case ShapeKinds.DownRectArrow:
					gp.StartFigure();
					gp.AddLines(ShapeGenerator.RectArrow(rectangle, shape));
					gp.CloseFigure();
					break;


				// Each triangle has its base on one side of the box and its apex at the midpoint
				// of the opposite side.
				case ShapeKinds.RightTriangle:
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
					                         new PointF(r.X,r.Y),
					                         new PointF(r.X , r.Y + r.Height),
											 new PointF(r.X + r.Width, r.Y + r.Height/2)});
					gp.CloseFigure();
					break;
				case ShapeKinds.LeftTriangle:
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
					                         new PointF(r.X + r.Width,r.Y),
					                         new PointF(r.X + r.Width, r.Y + r.Height),
											 new PointF(r.X, r.Y + r.Height/2)});
					gp.CloseFigure();
					break;
				case ShapeKinds.DownTriangle:
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
					                         new PointF(r.X,r.Y),
					                         new PointF(r.X + r.Width , r.Y),
											 new PointF(r.X + r.Width/2, r.Y + r.Height)});
					gp.CloseFigure();
					break;
				case ShapeKinds.UpTriangle:
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
					                         new PointF(r.X,r.Y + r.Height),
					                         new PointF(r.X + r.Width , r.Y  + r.Height),
											 new PointF(r.X + r.Width/2, r.Y )});
					gp.CloseFigure();
					break;
				case ShapeKinds.Octagon:
					// Each corner is cut 30% along both adjoining sides. In a 100x40 box the
					// points sit at x 30 and 70 and at y 12 and 28.
					float octagonSizeFactor = 0.3f;
					float c = 1-octagonSizeFactor;
					gp.StartFigure();
					gp.AddLines(new PointF[] { 
												new PointF (r.X + r.Width * octagonSizeFactor, r.Y),
												new PointF (r.X + r.Width * c, r.Y),
												new PointF (r.X + r.Width, r.Y + r.Height * octagonSizeFactor),
												new PointF (r.X + r.Width, r.Y + r.Height * c),
												new PointF (r.X + r.Width * c, r.Y + r.Height),
												new PointF (r.X + r.Width * octagonSizeFactor, r.Y + r.Height),
												new PointF (r.X, r.Y + r.Height * c),
												new PointF (r.X, r.Y + r.Height  * octagonSizeFactor)
					});
					gp.CloseFigure();
					break;

				case ShapeKinds.RoundedRectangle:
					// The corner radius is a fifth of the smaller side, e.g. 8 in a 100x40 box.
					// Each arc fills a 2*radius square in its corner and sweeps 90 degrees, from
					// top right round to top left, so lines and arcs join end to end.
					float roundValue = Math.Min((float)r.Height/5, (float)r.Width/5);
					gp.StartFigure();
					gp.AddLine (r.Left + roundValue, r.Top, r.Right - roundValue, r.Top);
					gp.AddArc (r.Right - 2*roundValue, r.Top, 2*roundValue, 2*roundValue, -90, 90);
					gp.AddLine (r.Right, r.Top + roundValue, r.Right, r.Bottom - roundValue);
					gp.AddArc (r.Right - 2*roundValue, r.Bottom - 2*roundValue, 2*roundValue, 2*roundValue, 0, 90);
					gp.AddLine (r.Right - roundValue, r.Bottom, r.Left + roundValue, r.Bottom);
					gp.AddArc (r.Left, r.Bottom - 2*roundValue, 2*roundValue, 2*roundValue, 90, 90);
					gp.AddLine (r.Left, r.Bottom - roundValue, r.Left, r.Top + roundValue);
					gp.AddArc (r.Left, r.Top, 2*roundValue, 2*roundValue, 180, 90);
					gp.CloseFigure();
					break;

				case ShapeKinds.Parallelogram:
					// The slant offset is a third of the smaller side, e.g. 13.33 in a 100x40 box.
					// It shifts the top edge right and the bottom edge left.
					rre = Math.Min(r.Height/3, r.Width/3);
					gp.StartFigure();
					gp.AddLines(new PointF[] {	new PointF(r.Left + rre, r.Top),
												new PointF(r.Right, r.Top),
												new PointF(r.Right - rre, r.Bottom),
												new PointF(r.Left, r.Bottom)});
					gp.CloseFigure();
					break;
			
			}


			return gp;
		}
	}
    #endregion Shapes
}
