// Stand-in for the missing core of SysaVo.ChartFX: the plain value types and helpers that 001's
// painters and bars share.
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using SysaVo.ChartFX.Base;

[assembly: InternalsVisibleTo("SysaVo.ChartFX.Borders")]
[assembly: InternalsVisibleTo("SR5500.Tests.CS")]

namespace SysaVo.ChartFX.Base
{
	/// <summary>A rectangle kept by its edges.</summary>
	public partial struct RECT
	{
		public int left;
		public int top;
		public int right;
		public int bottom;

		public RECT(int l, int t, int r, int b)
		{
			left = l;
			top = t;
			right = r;
			bottom = b;
		}

		public int Left { get { return left; } set { left = value; } }
		public int Top { get { return top; } set { top = value; } }
		public int Right { get { return right; } set { right = value; } }
		public int Bottom { get { return bottom; } set { bottom = value; } }
		public int X { get { return left; } }
		public int Y { get { return top; } }
		public int Width { get { return right - left; } }
		public int Height { get { return bottom - top; } }

		public bool IsEmpty()
		{
			return right <= left || bottom <= top;
		}

		public bool Contains(Point p)
		{
			return p.X >= left && p.X < right && p.Y >= top && p.Y < bottom;
		}

		public bool Contains(int x, int y)
		{
			return Contains(new Point(x, y));
		}

		public void Inflate(int dx, int dy)
		{
			left -= dx;
			right += dx;
			top -= dy;
			bottom += dy;
		}

		public static implicit operator Rectangle(RECT r)
		{
			return Rectangle.FromLTRB(r.left, r.top, r.right, r.bottom);
		}

		public static implicit operator RECT(Rectangle r)
		{
			return new RECT(r.Left, r.Top, r.Right, r.Bottom);
		}
	}
}

namespace SysaVo.ChartFX
{
	/// <summary>What a frame hands to the adornments (borders, backgrounds) it paints.</summary>
	public struct AdornmentInfo
	{
		public IAdornmentHost host;
		public IAdornment adornmentBack;
		public bool bNoAdornment;
		public bool bNoBack;
		public Color clrBack;
		public Color clrExternal;
		public int nParam;
		public Point ptOffset;
		public Rectangle rBack;
		public ToolBorder toolBorder;
	}
}

namespace SysaVo.ChartFX
{
	/// <summary>A plain border of one colour around the chart.</summary>
	public class DefaultBorder : IAdornment, IBorderAdornment
	{
		public DefaultBorder(BorderType type)
			: this(type, Color.Empty)
		{
		}

		public DefaultBorder(BorderType type, Color color)
		{
			Type = type;
			Color = color;
		}

		public BorderType Type { get; set; }

		public Color Color { get; set; }

		IAdornmentHost IAdornment.Host { get; set; }

		AdornmentFlags IAdornment.Flags
		{
			get { return AdornmentFlags.None; }
		}

		/// <summary>Draws a one-pixel frame inside rc and leaves rc as the area within it.</summary>
		AdornmentFlags IAdornment.Draw(AdornmentItem item, IGraphicsEx gx, ref Rectangle rc, ref AdornmentInfo ai, ref PaintInfo pi)
		{
			if (Type == BorderType.None)
				return AdornmentFlags.None;
			using (Pen pen = new Pen(Color.IsEmpty ? SystemColors.ControlDark : Color))
				gx.DrawRectangle(pen, rc.X, rc.Y, rc.Width - 1, rc.Height - 1);
			rc.Inflate(-1, -1);
			return AdornmentFlags.DrawAdornment;
		}

		void IAdornment.RecalcLayout(AdornmentItem item, ref Rectangle outerRect, ref Rectangle innerRect, int flags)
		{
			innerRect = Type == BorderType.None ? outerRect : Rectangle.Inflate(outerRect, -1, -1);
		}

		void IAdornment.GetInternalOffset(IAdornment source, InternalBorder border, out int x, out int y)
		{
			x = y = Type == BorderType.None ? 0 : 1;
		}
	}
}

namespace SysaVo.ChartFX.Base
{
	/// <summary>A description looked up by name in the dictionary that the derived attribute supplies.</summary>
	public abstract class EldevexDescriptionBaseAttribute : DescriptionAttribute
	{
		protected EldevexDescriptionBaseAttribute(string name)
			: base(name)
		{
		}

		public abstract StringDictionary Dictionary { get; set; }

		public override string Description
		{
			get
			{
				StringDictionary dictionary = Dictionary;
				string text = dictionary != null ? dictionary[DescriptionValue] : null;
				return text ?? DescriptionValue;
			}
		}
	}
}

namespace SysaVo.ChartFX
{
	/// <summary>A source of a border's artwork: images, numbers and lines of text, read in turn.</summary>
	public interface ResourceExtractor : IDisposable
	{
		bool OpenData(string name);
		void CloseData();
		Image GetImage(string name);
		int GetInteger();
		string GetString();
		string GetNameMask(string baseName, string fullName, string extension, ResourceNameOptions flags);
	}
}
