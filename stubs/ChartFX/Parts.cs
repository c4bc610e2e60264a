// Stand-in for the missing core of SysaVo.ChartFX: lines, text drawing and the small holders
// that 001's painters and axes use.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>The settings of a drawn line (grid, axis, border).</summary>
	public class Line
	{
		internal IDisplayInfo display;
		internal ElementColor ColorSlot;
		internal LineInfo LineSettings;

		public Line()
		{
			LineSettings.Width = 1;
		}

		internal Line(IDisplayInfo display, ElementColor slot)
			: this()
		{
			this.display = display;
			ColorSlot = slot;
		}

		/// <summary>The line's colour; when none is set, the chart's colour of its slot.</summary>
		public Color Color
		{
			get { return LineSettings.Color.IsEmpty && display != null ? display.GetElementColor(ColorSlot, LineSettings.Color) : LineSettings.Color; }
			set { LineSettings.Color = value; }
		}

		public short Width { get { return (short)LineSettings.Width; } set { LineSettings.Width = value; } }
		public DashStyle DashStyle { get { return LineSettings.DashStyle; } set { LineSettings.DashStyle = value; } }
		public LineCap StartCap { get { return LineSettings.StartCap; } set { LineSettings.StartCap = value; } }
		public LineCap EndCap { get { return LineSettings.EndCap; } set { LineSettings.EndCap = value; } }

		internal Pen CreatePen(Color clr)
		{
			return LineSettings.CreatePen(clr.IsEmpty ? Color : clr);
		}

		/// <summary>Draws the segment between two points of a series with the painter's pen.</summary>
		internal static void ds(PaintMarkBase df, int x1, int y1, int x2, int y2, bool smooth)
		{
			if (smooth)
			{
				SmoothFlags old = df.m_gx.Smooth;
				df.m_gx.Smooth = SmoothFlags.AntiAliasText | (SmoothFlags)1;
				df.m_gx.DrawLine(df.m_penBorder, x1, y1, x2, y2);
				df.m_gx.Smooth = old;
			}
			else
				df.m_gx.DrawLine(df.m_penBorder, x1, y1, x2, y2);
		}
	}

	/// <summary>Text drawn with one colour, alignment and rotation.</summary>
	public struct DrawText : IDisposable
	{
		internal Color Color;
		private StringFormat format;
		private int angle;

		internal DrawText(Color color, StringAlignment horizontal, StringAlignment vertical)
		{
			Color = color;
			angle = 0;
			format = new StringFormat();
			format.Alignment = horizontal;
			format.LineAlignment = vertical;
		}

		internal DrawText(Color color, StringAlignment horizontal, StringAlignment vertical, DT flags, int angle, int angle2, bool clip)
			: this(color, horizontal, vertical)
		{
			this.angle = angle;
			if ((flags & DT.NoWrap) != 0 || (flags & DT.SINGLELINE) != 0)
				format.FormatFlags |= StringFormatFlags.NoWrap;
			if (!clip)
				format.FormatFlags |= StringFormatFlags.NoClip;
		}

		/// <summary>Text from DT flags (the alignment bits of Windows' DrawText).</summary>
		internal static DrawText FromDT(Color color, DT flags)
		{
			return FromDT(color, flags, 0, 0);
		}

		internal static DrawText FromDT(Color color, DT flags, int angle, int angle2)
		{
			StringAlignment h = (flags & DT.RIGHT) != 0 ? StringAlignment.Far : (flags & DT.CENTER) != 0 ? StringAlignment.Center : StringAlignment.Near;
			StringAlignment v = (flags & DT.BOTTOM) != 0 ? StringAlignment.Far : (flags & DT.VCENTER) != 0 ? StringAlignment.Center : StringAlignment.Near;
			return new DrawText(color, h, v, flags, angle, angle2, (flags & DT.NOCLIP) == 0);
		}

		internal void DrawString(IGraphicsEx gx, Font font, string text, ref Rectangle rc)
		{
			using (Brush brush = new SolidBrush(Color))
			{
				if (angle == 0)
				{
					gx.Graphics.DrawString(text, font, brush, rc, format);
					return;
				}
				GraphicsState state = gx.Graphics.Save();
				gx.Graphics.TranslateTransform(rc.X + rc.Width / 2f, rc.Y + rc.Height / 2f);
				gx.Graphics.RotateTransform(-angle);
				gx.Graphics.DrawString(text, font, brush, 0, 0, format);
				gx.Graphics.Restore(state);
			}
		}

		internal void DrawString(IGraphicsEx gx, Font font, string text, Point pt)
		{
			Rectangle rc = new Rectangle(pt, Size.Empty);
			format.FormatFlags |= StringFormatFlags.NoClip;
			DrawString(gx, font, text, ref rc);
		}

		public static bool operator ==(DrawText a, DrawText b)
		{
			return a.format == b.format && a.Color == b.Color;
		}

		public static bool operator !=(DrawText a, DrawText b)
		{
			return !(a == b);
		}

		public override bool Equals(object obj)
		{
			return obj is DrawText && this == (DrawText)obj;
		}

		public override int GetHashCode()
		{
			return Color.GetHashCode();
		}

		/// <summary>True for a DrawText that was never made.</summary>
		internal bool IsEmpty
		{
			get { return format == null; }
		}

		public void Dispose()
		{
			if (format != null)
				format.Dispose();
		}
	}

	/// <summary>The paint layer named ScaleInfo.Paint.Card by 001: the image drawn when printing.</summary>
	internal static class ScaleInfo
	{
		internal static class Paint
		{
			internal const PaintBar Card = PaintBar.PaintImageOnPrint;
		}
	}
}

namespace SysaVo.ChartFX.Base
{
	/// <summary>A line's settings taken at one moment.</summary>
	public struct LineInfo
	{
		public Color Color;
		public int Width;
		public DashStyle DashStyle;
		public LineCap StartCap;
		public LineCap EndCap;

		/// <summary>A pen of the line; clr, when not empty, takes the place of the line's colour.</summary>
		internal Pen CreatePen(Color clr)
		{
			Pen pen = new Pen(clr.IsEmpty ? Color : clr, Math.Max(Width, 1));
			pen.DashStyle = DashStyle;
			pen.StartCap = StartCap;
			pen.EndCap = EndCap;
			return pen;
		}
	}
}
