/*
 * A Windows Forms control that shows its Text as a row of segment digits drawn by a
 * PostCodeDisplay, inside a bevel border drawn by Painter.PaintBevel. The constructor turns on
 * double buffering, redraw on resize and user painting. Changes to Text, Digits or BevelStyle
 * invalidate the control, so OnPaint runs Draw again.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace JalveVex.Windows.Forms.Magnetic
{
	[ToolboxBitmap(typeof(PostCode))]
	public class PostCode : Control
	{ 
		public PostCode()
		{

			SetStyle(ControlStyles.DoubleBuffer,				true	);
			SetStyle(ControlStyles.ResizeRedraw,				true	);
			SetStyle(ControlStyles.UserPaint,					true	);
			SetStyle(ControlStyles.AllPaintingInWmPaint,		true	);
		}

		PostCodeDisplay	digits	= new PostCodeDisplay();

		/// <summary>
		/// Painting
		/// </summary>
		/// <param name="g"></param>
		protected void Draw(Graphics g)
		{
			Rectangle rectBack	= DisplayRectangle;

			// Digits start 5 px from the left and are centred vertically: for a client area 48 px
			// high with 24 px digits, the top is 24 − 12 = 12.
			Point p = new Point(rectBack.Left + 5,
				rectBack.Top + rectBack.Height / 2 - digits.DigitHeight/2);
			digits.PaintString(g, p, Text);

			// Shrunk by one so that PaintBevel's right and bottom lines, drawn at X+Width and
			// Y+Height, stay inside the client area.
			rectBack.Width -= 1;
			rectBack.Height -= 1;
			Painter.PaintBevel(g,bevelStyle, rectBack);			
			
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			Draw(pe.Graphics);
			base.OnPaint(pe);
		}

		protected override void OnTextChanged(EventArgs e)
		{
			Invalidate();
			base.OnTextChanged(e);
		}

		protected override Size DefaultSize
		{
			get
			{
				return new Size(168, 48);
			}
		}

		#region Public Properties

		/// <summary>
		/// Content serialization makes the designer write out the nested PostCodeDisplay's own
		/// properties.
		/// </summary>
		[Browsable(true)]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Category("Appearance")]
		[Description("Segment digits")]
		public PostCodeDisplay Digits
		{
			get{return digits;}
			set
			{
				if(digits != value)
				{
					digits = value;
					Invalidate();
				}
			}
		}

		private BevelStyles				bevelStyle = BevelStyles.Flat;
		[Category("Appearance")]
		[Description("Style of panel's bevel")]
		[DefaultValue(BevelStyles.Flat)]
		public BevelStyles BevelStyle
		{
			set
			{
				if (bevelStyle != value)
				{
					bevelStyle = value;
					Invalidate();
					OnBevelStyleChanged( new EventArgs () );
				}
			}
			get
			{
				return bevelStyle;
			}
		}

		#endregion

		#region Events

		/// <summary>
		/// Holds the handlers; the Synchronized accessors lock on the instance while combining
		/// delegates.
		/// </summary>
		private EventHandler		_bevelStyleChanged;

		[Category("Property Changed"), 
		Description("Occurs BevelStyle property changed")]
		public event EventHandler     BevelStyleChanged
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add {
				_bevelStyleChanged	+= value;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove {
				_bevelStyleChanged	-= value;
			}
		}

		protected virtual void OnBevelStyleChanged(EventArgs e)
		{
			if (_bevelStyleChanged != null)
				_bevelStyleChanged( this, e );
		}

		#endregion
}
}
