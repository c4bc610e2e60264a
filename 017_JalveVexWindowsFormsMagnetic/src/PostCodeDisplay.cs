/*
 * Draws strings as digits built from nine line segments: seven edges and two diagonals.
 * GetSegments maps each character to a flag set. PaintDigit walks the nine bits in order and draws
 * each segment with the active pen if its bit is set, or the dotted inactive pen if not.
 * PaintString advances by digitWidth+digitSpace for each character. Settings are plain fields read
 * at paint time, so a change only appears when the owning control repaints.
 * PostCodeDisplayConverter lets the designer show the object as WIDTHxHEIGHT, expand its
 * properties and rebuild it from edited values.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Globalization;

namespace JalveVex.Windows.Forms.Magnetic
{
	/// <summary>
	/// Represents seven segment digits.
	/// </summary>
	[TypeConverter(typeof(PostCodeDisplayConverter))]
	public class PostCodeDisplay
	{
		#region internal stuff

		#region segments

		/// <summary>
		/// Flag i is bit i and drives PaintSegment case i, from Top (bit 0, case 0) to BottomSlash
		/// (bit 8, case 8), so these values and those cases must stay in the same order. All sets
		/// all nine bits.
		/// </summary>
		[Flags]
		private enum Segments
		{
			Top			=	1,
			Bottom		=	2,
			LeftTop		=	4,
			RightTop	=	8,
			LeftBottom	=	16,
			RightBottom	=	32,
			Middle		=	64,
			TopSlash	=	128,
			BottomSlash	=	256,
			None		=	0x0000,
			All			=	511,
		}

		/// <summary>
		/// Any character other than a digit or '-' maps to None. That still paints all nine
		/// segments as inactive and takes up a digit slot, so a space shows as a blank position.
		/// </summary>
		private Segments GetSegments(char c)
		{
			switch(c)
			{
				case '0':
					return Segments.Top | Segments.Bottom | 
						Segments.LeftTop | Segments.RightTop |
						Segments.LeftBottom | Segments.RightBottom;
				
				case '1':
					return Segments.RightTop | Segments.RightBottom |
						Segments.TopSlash;
				
				case '2':
					return Segments.Top | Segments.Bottom | 
						Segments.RightTop | Segments.BottomSlash;

				case '3':
					return Segments.Top | Segments.Middle |
						Segments.TopSlash | Segments.BottomSlash;

				case '4':
					return Segments.LeftTop | Segments.RightTop | 
						Segments.RightBottom | Segments.Middle;

				case '5':
					return Segments.Top | Segments.Bottom | 
						Segments.LeftTop | Segments.RightBottom |
						Segments.Middle;

				case '6':
					return Segments.Bottom | 
						Segments.LeftBottom | Segments.RightBottom |
						Segments.Middle | Segments.TopSlash;

				case '7':
					return Segments.Top | Segments.LeftBottom | 
						Segments.TopSlash;

				case '8':
					return Segments.Top | Segments.Bottom | 
						Segments.LeftTop | Segments.RightTop | 
						Segments.LeftBottom | Segments.RightBottom |
						Segments.Middle;

				case '9':
					return Segments.Top | Segments.Middle |
						Segments.LeftTop | Segments.RightTop |
						Segments.BottomSlash;

				case '-':
					return Segments.Middle;

				default:
					return Segments.None;
			}
		}
		#endregion

		// Paints active and inactive leds
		// Divide PostCodeDisplay's rect into quads,
		// and use its edges as segments
		private void PaintSegment(Graphics g, PointF pos, Pen p, int segment)
		{
			float x		= pos.X;
			float y		= pos.Y;
			float w		= digitWidth;
			// h is half the digit height, so each side segment spans one half and the middle line
			// sits at y+h. At the default 12×24, the top runs from (x,y) to (x+12,y), the middle
			// is at y+12 and the bottom at y+24.
			float h		= digitHeight/2f;
			switch(segment)
			{
				case 0:
					g.DrawLine(p,x,y,x+w,y);
					break;
				case 1:
					g.DrawLine(p,x,y+h*2,x+w,y+h*2);
					break;
				case 2:
					g.DrawLine(p,x,y,x,y+h);
					break;
				case 3:
					g.DrawLine(p,x+w,y,x+w,y+h);
					break;
				case 4:
					g.DrawLine(p,x,y+h,x,y+h*2);
					break;
				case 5:
					g.DrawLine(p,x+w,y+h,x+w,y+h*2);
					break;
				case 6:
					g.DrawLine(p,x,y+h,x+w,y+h);
					break;
				// Case 7 runs from the top-right corner to the left end of the middle line. Case 8
				// runs from the right end of the middle line to the bottom-left corner. Numbers
				// outside 0–8 draw nothing.
				case 7:
					g.DrawLine(p,x+w,y,x,y+h);
					break;
				case 8:
					g.DrawLine(p,x+w,y+h,x,y+h*2);
					break;
			}
		}
		private void PaintDigit(Graphics g, PointF pos, Segments digit)
		{
			int _digit = (int)digit;
			// Each pass tests the lowest bit and then shifts right, so pass i reads flag bit i.
			// For '1' = 8|32|128, passes 3, 5 and 7 use the 2 px round-joined active pen and the
			// other six use the dotted pen.
			for(int i=0; i<9; i++)
			{
				Pen p	= new Pen(activeColor,2);
				p.LineJoin = LineJoin.Round;
				Pen p_in = new Pen(inactiveColor);
				p_in.DashStyle = DashStyle.Dot;
				Pen _p	= ((_digit&1)==1)?p:p_in;
				PaintSegment(g, pos, _p, i);
				_digit >>= 1;
			}
		}
		#endregion
		/// <summary>
		/// Paint specified string of seven segment digits at desired point
		/// </summary>
		/// <param name="g"></param>
		/// <param name="pos"></param>
		/// <param name="text"></param>
		public void PaintString(Graphics g, PointF pos, string text)
		{
			// The container saves the Graphics state, so EndContainer restores the smoothing mode
			// and anti-aliasing does not carry over to the caller's later drawing.
			GraphicsContainer container = g.BeginContainer();
			if(this.antiAlias)
				g.SmoothingMode = SmoothingMode.AntiAlias;
			foreach(char c in text)
			{

				PaintDigit(g, pos, GetSegments(c));
				// Each character takes digitWidth+digitSpace, 15 px by default, so five characters
				// end at pos.X + 4·15 + 12 = 72.
				pos.X += digitSpace+digitWidth;
			}
			g.EndContainer(container);
		}

		#region Public properties

		/// <summary>
		/// These starting values match the DefaultValue attributes below, which is how the designer
		/// decides whether a property needs serializing.
		/// </summary>
		private int
			digitWidth	=		12,
			digitHeight	=		24,
			digitSpace	=		3,
			segmentThickness = 2,
			segmentSpace =		1;
		private bool
			antiAlias	=		false;
		private Color
			activeColor	=		Color.Black,
			inactiveColor	=	Color.Black;
		[Category("Appearance")]
		[Description("Width of partial digit")]
		[DefaultValue(12)]
		public int DigitWidth
		{
			get{return digitWidth;}
			set
			{
				if(digitWidth != value)
				{
					digitWidth = value;
				}
			}
		}
		[Category("Appearance")]
		[Description("Height of partial digit")]
		[DefaultValue(24)]
		public int DigitHeight
		{
			get{return digitHeight;}
			set
			{
				if(digitHeight != value)
				{
					digitHeight = value;
				}
			}
		}
		/// <summary>
		/// Distance between overlapping digits
		/// </summary>
		[Category("Appearance")]
		[Description("Space behind neightbours digits")]
		[DefaultValue(3)]
		public int DigitSpace
		{
			get{return digitSpace;}
			set
			{
				if(digitSpace != value)
				{
					digitSpace = value;
				}
			}
		}
		/// <summary>
		/// Thickness of active (light) segment
		/// </summary>
		[Category("Appearance")]
		[Description("Led segment thickness")]
		[DefaultValue(2)]
		public int SegmentThickness
		{
			get{return segmentThickness;}
			set
			{
				if(segmentThickness != value)
				{
					segmentThickness = value;
				}
			}
		}
		/// <summary>
		/// Space between digit's segments.
		/// </summary>
		[Category("Appearance")]
		[Description("Space behind led segments")]
		[DefaultValue(1)]
		public int SegmentSpace
		{
			get{return segmentSpace;}
			set
			{
				if(segmentSpace != value)
				{
					segmentSpace = value;
				}
			}
		}
		/// <summary>
		/// Allow or disallow antialiasing for led digits.
		/// </summary>
		[Category("Appearance")]
		[Description("Switch antialiasing mode for drawing digits")]
		[DefaultValue(false)]
		public bool AntiAlias
		{
			get{return antiAlias;}
			set
			{
				if(antiAlias!=value)
				{
					antiAlias = value;
				}
			}
		}
		/// <summary>
		/// Color of led when it is switched on.
		/// </summary>
		[Category("Appearance")]
		[Description("Active led color")]
		[DefaultValue(typeof(Color), "Black")]
		public Color ActiveColor
		{
			get{return activeColor;}
			set
			{
				if(activeColor != value)
				{
					activeColor = value;
				}
			}
		}
		/// <summary>
		/// Color of led when it is switched off
		/// </summary>
		[Category("Appearance")]
		[Description("Ininactive led color")]
		[DefaultValue(typeof(Color), "Black")]
		public Color InactiveColor
		{
			get{return inactiveColor;}
			set
			{
				if(inactiveColor != value)
				{
					inactiveColor = value;
				}
			}
		}
		#endregion
	}

	/// <summary>
	/// Pleasure for designer :) 
	/// </summary>
	public class PostCodeDisplayConverter: TypeConverter
	{
		/// <summary>
		/// Gives the collapsed text shown in the property grid, for example "12x24" with defaults;
		/// any other target type goes to the base converter.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context,CultureInfo culture,
			object value, Type destinationType)
		{
			if(destinationType == typeof(string))
			{
				PostCodeDisplay pcd = (PostCodeDisplay)value;
				return pcd.DigitWidth.ToString() + 'x' + pcd.DigitHeight.ToString();
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
		public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		/// <summary>
		/// The designer calls this with the edited property values to build a fresh
		/// PostCodeDisplay. A key that is missing leaves that field at its default. Each entry is
		/// cast directly, so it must already have the property's type.
		/// </summary>
		public override object CreateInstance(ITypeDescriptorContext context,
			System.Collections.IDictionary propertyValues)
		{
			PostCodeDisplay pcd = new PostCodeDisplay();
			if(propertyValues.Contains("DigitWidth"))
				pcd.DigitWidth = (int) propertyValues["DigitWidth"];
			if(propertyValues.Contains("DigitHeight"))
				pcd.DigitHeight = (int)propertyValues["DigitHeight"];
			if(propertyValues.Contains("DigitSpace"))
				pcd.DigitSpace = (int)propertyValues["DigitSpace"];
			if(propertyValues.Contains("SegmentSpace"))
				pcd.SegmentSpace = (int)propertyValues["SegmentSpace"];
			if(propertyValues.Contains("SegmentThickness"))
				pcd.SegmentThickness = (int)propertyValues["SegmentThickness"];
			if(propertyValues.Contains("ActiveColor"))
				pcd.ActiveColor = (Color)propertyValues["ActiveColor"];
			if(propertyValues.Contains("InactiveColor"))
				pcd.InactiveColor = (Color)propertyValues["InactiveColor"];
			if(propertyValues.Contains("AntiAlias"))
				pcd.AntiAlias = (bool)propertyValues["AntiAlias"];
			return pcd;
		}
		/// <summary>
		/// Returns PostCodeDisplay's properties filtered by the given attributes. Together with
		/// GetPropertiesSupported, this lets the grid expand the object into its sub-properties.
		/// </summary>
		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, 
			object value, Attribute[] attributes)
		{
			return TypeDescriptor.GetProperties(typeof(PostCodeDisplay), attributes);
		}
		public override bool GetPropertiesSupported(ITypeDescriptorContext context)
		{
			return true;
		}
	}
}
