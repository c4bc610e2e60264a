// Stand-in for the missing core of SysaVo.ChartFX: the plain value types and helpers that 001's
// painters and bars share.
using System;
using System.Drawing;
using SysaVo.ChartFX.Base;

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
