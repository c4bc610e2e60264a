using System;
using System.Drawing;
using System.Windows.Forms;
using System.Runtime.InteropServices;
using System.Drawing.Imaging;
using System.Collections;
using SysaVo.ChartFX.Base;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Resources;

namespace SysaVo.ChartFX {
	/* Internal constants and static members */
	/// <exclude/>
	internal partial class DrawHelpers
	{
		/* Static members */
		[DllImport("user32", EntryPoint = "SetClipboardData")]
		public static extern int SetClipboardData(int wFormat, IntPtr hMem);

		[DllImport("user32", EntryPoint = "OpenClipboard")]
		public static extern int OpenClipboard(IntPtr hWnd);

		[DllImport("user32", EntryPoint = "CloseClipboard")]
		public static extern int CloseClipboard();

		[DllImport("user32", EntryPoint = "EmptyClipboard")]
		public static extern int EmptyClipboard();
		
		internal const double DiagonalX = 0.7071;
		internal const double DiagonalY = 0.7071;
		internal const double MaxDouble = Double.MaxValue;

		internal const short Step0 = 0;
		internal const short Step1 = 1;
		internal const short Step2 = 2;
		internal const short Step3 = 3;
		internal const short Step4 = 4;
		internal const short Step5 = 5;

		private const int HlsMax = 240;
		private const int RgbMax = 255;
		private const int HueUndefined = 160;

		private static String[] schemeNames;

		internal static void CopyRectangle(out Rectangle c, ref Rectangle e) {
			c = e;
		}
		/// <summary>
		/// Widens to long before multiplying so c * e cannot overflow int; the quotient is
		/// truncated toward zero and f must not be zero. Example: MultiplyDivide(100000, 100000,
		/// 1000) gives 10000000.
		/// </summary>
		internal static int MultiplyDivide(int c, int e, int f) {
			long g = (long)c * e;
			return (int)(g / f);
		}
		internal static void SwapInts(ref int c, ref int e) {
			int f = c;
			c = e;
			e = f;
		}
		internal static void SwapDoubles(ref double c, ref double e) {
			double f = c;
			c = e;
			e = f;
		}
		internal static SetPropFlag DockAreaToFlag(DockArea c){
			// Each DockArea value maps to one bit, so DockArea 3 yields flag value 8.
			return (SetPropFlag)(1 << (int)c);
		}
		internal static void ReleaseFont(ref Font c, bool e) {
			if (e && c != null) {
				c.Dispose();
				c = null;
			}
		}
		internal static void Discard(Object c) {}
		internal static Font CreateDefaultFont() {
			Font e = new Font("Arial", 8.0f);
			return e;
		}
		internal static void ApplySmoothing(IGraphicsEx c, SmoothFlags e) {
			// High-contrast mode drops text anti-aliasing from the requested flags but keeps the
			// other smoothing flags.
			if (SystemInformation.HighContrast) { // disregard AntiAliasText, it doesn't work in high contrast colors
				e &= ~SmoothFlags.AntiAliasText;
			}
			c.Smooth = e;
		}
		internal static void SetDisplayInfoRecursive(Object c, IDisplayInfo e) {
			if (c == null) return;
			IRequiresDisplayInfo f = c as IRequiresDisplayInfo;
			if (f != null) {
				f.SetDisplayInfo(e);
			}
			// Collections are walked depth-first; an object that is both IRequiresDisplayInfo and
			// IEnumerable gets the info itself and then passes it to each item.
			IEnumerable g = c as IEnumerable;
			if (g != null) {
				foreach (Object item in g)
					DrawHelpers.SetDisplayInfoRecursive(item, e);
				return;
			}
		}
		internal static void SetPositionRecursive(object c, int e) {
			IPositionable f = c as IPositionable;
			if (f != null) f.Position = e;
			IEnumerable g = c as IEnumerable;
			if (g != null) {
				// Items are numbered in sequence from e, and nested collections restart from the
				// number their parent item received.
				foreach (object item in g)
					DrawHelpers.SetPositionRecursive(item, e++);
				return;
			}
		}
		/// <summary>
		/// j is the default state of flag g. The value is inverted before and after Serialize, so
		/// the stored bool means "differs from default" and writing the default state stores false.
		/// </summary>
		internal static UInt32 SerializeFlag(IPersistBase c, String e, UInt32 f, UInt32 g, bool i, bool j) {
			bool k = ((f & (UInt32)g) != 0);
			if (!j) 
				k = !k;
			c.Serialize(e, ref k, i);		
			// After reading, k false means the default state, so j is flipped and the final test
			// sets or clears g to match.
			if (!k) 
				j = !j;
			if (j) 
				return f | (UInt32)g;
			else 
				return f & ~(UInt32)g;
		}

		internal static double DegToRad(double c) {
			return c * Math.PI / 180.0;
		}

		internal static double RadToDeg(double c) {
			return c * 180.0 / Math.PI;
		}
		internal static int Clamp(int c, int e, int f) {
			// Min is applied before Max, so if e > f the lower bound e wins.
			c = Math.Min(c, f);
			c = Math.Max(c, e);
			return c;
		}
		public static void PaintAdornmentOrFill(IGraphicsEx c, ref Rectangle e, IAdornment f, Color g, IAdornmentHost i) {
			PaintInfo j;

			if (f != null) {
				j = new PaintInfo();
				j.gx = c;
				j.adornmentInfo.host = i;
				// Falls back to the solid fill unless the adornment reports that it handled
				// drawing.
				if ((f.Draw(AdornmentItem.ChartArea, c, ref e, ref j.adornmentInfo, ref j) & Handled.Draw) != 0)
					return;
			}
		
			Brush k = new SolidBrush(g);
			c.FillRectangle(k, e);
			k.Dispose();
		}
		internal static void PaintAdornmentOrFillInfo(ref PaintInfo c, ref Rectangle e, IAdornment f, Color g) {
			if (f != null && (f.Draw(AdornmentItem.ChartArea, c.gx, ref e, ref c.adornmentInfo, ref c) & Handled.Draw) != 0)
				return;
			
			Brush k = new SolidBrush(g);
			c.gx.FillRectangle(k, e);
			k.Dispose();
		}
		internal static bool IsRightToLeft(CultureInfo c) {
			// Compares only the two-letter language code, so every region of Arabic, Hebrew,
			// Persian, Urdu or Syriac counts as right-to-left.
			return "ar" == c.TwoLetterISOLanguageName || "he" == c.TwoLetterISOLanguageName 
				|| "fa" == c.TwoLetterISOLanguageName || "ur" == c.TwoLetterISOLanguageName 
				|| "syr" == c.TwoLetterISOLanguageName;
		}
		internal static Color GetBorderColor(BorderEffect c, Color e) {
			System.Drawing.Color f, g, i, j;

			DrawHelpers.GetBevelColors(e, out f, out g, out i, out j);
			switch (c) {
				case BorderEffect.Dark:
				case BorderEffect.Raised:
					return g;
				case BorderEffect.Light:
					return i;
				case BorderEffect.Opposite:
					// For Opposite, colours with brightness of 0.5 or more use the first light
					// shade and darker ones use the second dark shade.
					if (e.GetBrightness() >= 0.5)
						return g;
					else
						return i;
				default:
					return Color.Transparent;
			}
		}
		internal static Pen CreateBorderPen(Pen c, Color e, BorderEffect f) {
			e = GetBorderColor(f, e);
			Pen g = new Pen(e, c.Width);
			// The border pen copies the width and any non-solid dash style; other pen settings are
			// not carried over.
			if (c.DashStyle != DashStyle.Solid)
				g.DashStyle = c.DashStyle;
			return g;
		}
		internal static void DrawImageMode(IGraphicsEx c, ref Rectangle e, Image f, ImageMode g, Color i, float j) {
			int k, m;
			Size n;
			ImageAttributes o;
			ColorMatrix p;
			int q, r, s, t;
			Rectangle u;

			switch (g) {
				case ImageMode.Stretch:
					c.DrawImage(f, e);
					break;
				case ImageMode.NoStretch:
					c.DrawImage(f, e.Left, e.Top);
					break;
				case ImageMode.Repeat:
					n = f.Size;
					m = e.Top;
					// Tiles start at the top-left corner and may run past the right and bottom
					// edges; a zero-size image would never advance the loop.
					while (m < e.Bottom) {
						k = e.Left;
						while (k < e.Right) {
							c.DrawImage(f, k, m);
							k += n.Width;
						}
						m += n.Height;
					}
					break;
				case ImageMode.Center:
					n = f.Size;
					// The centring offset is relative to the top-left corner of e.
					c.DrawImage(f, e.X + (e.Width - n.Width) / 2, e.Y + (e.Height - n.Height) / 2);
					break;
				case ImageMode.Watermark:
					o = new ImageAttributes();
					p = new ColorMatrix();
					// An opacity j of zero selects an automatic alpha: 0.1 on light backgrounds
					// and 0.075 on dark ones.
					if (j == 0)
						p.Matrix33 = (i.GetBrightness() >= 0.5f) ? 0.1f : 0.075f;
					else
						p.Matrix33 = j;
					o.SetColorMatrix(p, ColorMatrixFlag.Default, ColorAdjustType.Bitmap);
					q = f.Width;
					r = f.Height;
					s = e.Width;
					t = e.Height;
					u = new Rectangle(0, 0, 0, 0);
					// This compares aspect ratios without division. When the target is relatively
					// taller, the image spans 80% of the width with a 10% margin on each side and
					// is centred vertically. Example: a 200x100 target with a 50x50 image takes
					// the else branch and gives a centred 80x80 square.
					if (s * r <= t * q) {
						u.X = e.X + s / 10;
						u.Width = s - s / 5;
						u.Height = u.Width * r / q;
						u.Y = e.Y + (t - u.Height) / 2;
					}
					else {
						u.Y = e.Y + t / 10;
						u.Height = t - t / 5;
						u.Width = u.Height * q / r;
						u.X = e.X + (s - u.Width) / 2;
					}
					// Draws on the underlying Graphics so the ImageAttributes alpha matrix
					// applies.
					c.Graphics.DrawImage(f, u, 0, 0, q, r, GraphicsUnit.Pixel, o);
					break;
				default:
					break;
			}
		}

		internal static DateTime FromOADate(double c) {
			return DateTime.FromOADate(c);
		}
		internal static double ToOADate(ref DateTime c) {
			return c.ToOADate();
		}
		internal static object LoadResource(String c, bool e) {
			return DrawHelpers.GetResourceObject(Chart.sk, c, e);
		}
		internal static object GetResourceObject(ResourceSet c, String e, bool f) {
			Object g = c.GetObject(e, true);
			if (g == null) 
				return null;
			return g;
		}
		internal static void ColorToHls(Color c, out int e, out int f, out int g) {
			int i = c.R, j = (int)c.G, k = (int)c.B;
			int m = (int)Math.Max(Math.Max(i, j), k), n = (int)Math.Min(Math.Min(i, j), k);

			// Lightness is scaled from 0..255 to 0..240 with rounding. Example: white gives
			// (510*240+255)/510 = 240.
			f = ((m + n) * HlsMax + RgbMax) / (2 * RgbMax);

			// Greys have no hue, so hue is set to the HueUndefined value and saturation to 0.
			if (m == n) { 
				g = 0;
				e = HueUndefined;
				return;
			} 

			if (f <= (HlsMax / 2))
				g = ((m - n) * HlsMax + (m + n) / 2) / (m + n);
			else
				g = ((m - n) * HlsMax + (2 * RgbMax - m - n) / 2) / (2 * RgbMax - m - n);

			// The per-channel distances are scaled to a sixth of the hue circle (40) with
			// rounding, and hue is built from the channel holding the maximum.
			int o = ((m - i) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			int p = ((m - j) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			int q = ((m - k) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			if (i == m)
				e = q - p;
			else if (j == m)
				e = (HlsMax / 3) + o - q;
			else
				e = (2 * HlsMax / 3) + p - o;

			if (e < 0) e = e + HlsMax;
			if (e > HlsMax) e = e - HlsMax;
		}
		private static int HueToRgb(int c, int e, int f) {
			// Wraps hue into 0..240 once; the ±80 offsets used by HlsToColor need at most one
			// wrap.
			if (f < 0) f += HlsMax;
			if (f > HlsMax) f -= HlsMax;
			if (f < HlsMax / 6)
				return c + ((e - c) * f + HlsMax / (2 * 6)) / (HlsMax / 6);
			else if (f < HlsMax / 2)
				return e;
			else if (f < 2 * HlsMax / 3)
				return c + ((e - c) * (2 * HlsMax / 3 - f) + HlsMax / (2 * 6)) / (HlsMax / 6);
			else
				return c;
		}
		internal static Color HlsToColor(int c, int e, int f, int g) {
			int i, j, k;

			// Zero saturation gives a grey whose level is the lightness rescaled to 0..255.
			if (g == 0) {
				int m = f * RgbMax / HlsMax;
				k = m;
				j = m;
				i = m;
			} else {
				int n, o;

				if (f <= HlsMax / 2)
					o = (f * (HlsMax + g) + HlsMax / 2) / HlsMax;
				else
					o = f + g - (f * g + HlsMax / 2) / HlsMax;
				n = 2 * f - o;

				i = (DrawHelpers.HueToRgb(n, o, e + HlsMax / 3) * RgbMax + HlsMax / 2) / HlsMax;
				j = (DrawHelpers.HueToRgb(n, o, e) * RgbMax + HlsMax / 2) / HlsMax;
				k = (DrawHelpers.HueToRgb(n, o, e - HlsMax / 3) * RgbMax + HlsMax / 2) / HlsMax;
			}
			return Color.FromArgb(c, i, j, k);
		}
		internal static void GetDarkShades(Color c, out Color e, out Color f) {
			// Adding 1 before scaling lets 255 map to 224 and 192 instead of 223 and 191.
			int g = (int)c.R + 1, i = (int)c.G + 1, j = (int)c.B + 1;

			e = Color.FromArgb(c.A,
				7 * g / 8, 
				7 * i / 8, 
				7 * j / 8);
			f = Color.FromArgb(c.A,
				6 * g / 8, 
				6 * i / 8, 
				6 * j / 8);
		}
		internal static void GetLightShades(Color c, out Color e, out Color f) {
			int g = (int)c.R, i = (int)c.G, j = (int)c.B;
			
			/* can't let it overflow past 255... */
			e = Color.FromArgb(c.A, 
				Math.Min(0xff, 9 * g / 8), 
				Math.Min(0xff, 9 * i / 8), 
				Math.Min(0xff, 9 * j / 8));
			f = Color.FromArgb(c.A, 
				Math.Min(0xff, 10 * g / 8), 
				Math.Min(0xff, 10 * i / 8), 
				Math.Min(0xff, 10 * j / 8));
		}
		internal static void GetBevelColors(Color c, out Color e, out Color f, out Color g, out Color i) {
			// The four outputs are ordered dark, darker, light, lighter.
			DrawHelpers.GetDarkShades(c, out e, out f);
			DrawHelpers.GetLightShades(c, out g, out i);
		}

		/// <exclude/>
		public static void SetClipboard(Control c, int e, IntPtr f) {
			// The clipboard is emptied, set and closed only if it could be opened; on failure
			// nothing happens and no error is reported.
			if (DrawHelpers.OpenClipboard(c.Handle) != 0) {
				DrawHelpers.EmptyClipboard();
				DrawHelpers.SetClipboardData(e, f);
				DrawHelpers.CloseClipboard();
			}
		}

		internal static IGraphicsEx CreateGraphics(object c) {
			Graphics g;
			Control control = c as Control;
			if (control != null)
				g = control.CreateGraphics();
			else
				g = Graphics.FromHwnd(IntPtr.Zero);
			return new GraphicsEx(g);
		}
		internal static void OffsetRectByFlag(ref Rectangle c, SetPropFlag e, int f) {
			switch (e){
				case SetPropFlag.X:
					c.X += f;
					break;
				case SetPropFlag.Y:
					c.Y += f;
					break;
				case SetPropFlag.Width:
					c.Width += f;
					break;
				case SetPropFlag.Height:
					c.Height += f;
					break;
				// X and Y together, and any other combination of flags, leave the rectangle
				// unchanged.
				case SetPropFlag.X | SetPropFlag.Y:
					break;
				default:
					break;
			}
		}
		internal static Rectangle[] SubtractRectangles(ref Rectangle c, ref Rectangle e, int f) {
			RECT g = new RECT();

			g.left = c.X;
			g.top = c.Y;
			// Converts from position-and-size form to edge form, so right and bottom are
			// exclusive.
			g.right = g.left + c.Width;
			g.bottom = g.top + c.Height;

			RECT i = new RECT();

			i.left = e.X;
			i.top = e.Y;
			i.right = i.left + e.Width;
			i.bottom = i.top + e.Height;

			return DrawHelpers.SubtractRects(ref g, ref i, f);
		}
		internal static void NormalizeDegrees(ref double c) {
			// The result lies in 0..360 inclusive; 360 is kept and -360 becomes 0.
			while (c > 360) 
				c = c - 360; 
			while (c < 0) 
				c = c + 360; 
		}
		internal static double GetAngle(double c, int e, int f) {
			double g, i, j;

			// Projects the angle onto an ellipse with radii e and f, so the returned angle is the
			// ellipse's apparent angle. Example: 45 degrees on a 2:1 ellipse gives about 26.6.
			DrawHelpers.GetPointOnCircle(c, e, f, 0, 0, out i, out j);

			if (i != 0) {
				g = DrawHelpers.RadToDeg(Math.Atan(j / i)); 
				if (i < 0) 
					g += 180; 
			} else {
				if (j < 0)
					g = -90; 
				else
					g = 90;
			}
			// Negative results are moved into 0..360 only for positive input angles.
			if (g < 0 && c > 0) 
				g += 360; 
			return g; 
		}
		internal static void GetPointOnCircle(double c, int e, int f, int g, int i, out double j, out double k) {
			double m, n;

			double o = DrawHelpers.DegToRad(c);
			m = Math.Sin(o);
			n = Math.Cos(o);
			if (m == 0 && n == 0) {
				m = 0;
				n = 1;
			}
			k = i + f * m;
			j = g + e * n;
		}
		internal static void GetPointOnCircleInt(double c, int e, int f, int g, int i, out int j, out int k) {
			double m, n;

			DrawHelpers.GetPointOnCircle(c, e, f, g, i, out m, out n);
			k = (int)Math.Floor(n + 0.5);
			j = (int)Math.Floor(m + 0.5);
		}
		private static double GetEllipseDistance(int c, int e, int f, int g, int i, int j) {
			double k, m, n; 

			double o = 0;

			c -= f; 
			e -= g; 
			// A point on either axis through the centre returns the larger radius, not the exact
			// distance.
			if (c == 0 || e == 0) 
				return Math.Max(i, j); 
			k = (double)e / (double)c; 
			o = Math.Atan(k);
			double p, q, r;
			r = Math.Sin(o);
			n = Math.Cos(o);
			p = (double)i * i;
			q = (double)j * j;
			// This is the polar radius of the ellipse at angle o; the result is how far the point
			// lies inside the ellipse, and it is negative when the point is outside.
			n = Math.Sqrt(p * q / (p * r * r + q * n * n));
			m = Math.Sqrt(c * c + e * e);
			return n - m; 
		}
		internal static bool MoveRectToEdge(ref Rectangle c, ref Rectangle e, double f) {
			int g, i;
			int j = e.Width / 2;
			int k = e.Height / 2;
			g = (e.X + e.Right) / 2;
			i = (e.Y + e.Bottom) / 2;

			double n;
			double m = DrawHelpers.GetEllipseDistance(c.Right, c.Y, g, i, j, k);
			// Any corner outside the ellipse aborts the move and leaves c unchanged.
			if (m < 0) return false;
			n = m;
			m = DrawHelpers.GetEllipseDistance(c.Right, c.Bottom, g, i, j, k);
			if (m < 0) return false;
			if (m < n) n = m;
			m = DrawHelpers.GetEllipseDistance(c.X, c.Bottom, g, i, j, k);
			if (m < 0) return false;
			if (m < n) n = m;
			m = DrawHelpers.GetEllipseDistance(c.X, c.Y, g, i, j, k);
			if (m < 0) return false;
			if (m < n) n = m;

			// Moves c toward angle f in radians by half the smallest corner clearance.
			c.X += (int)(n * Math.Cos(f) / 2);
			c.Y += (int)(n * Math.Sin(f) / 2);
			return true;
		}
		internal static void GetSquareMetrics(ref Rectangle c, bool e, out int f, out int g, out int i, out int j, bool k) {
			if (k) {
				int m;

				if (c.Width < c.Height) {
					m = (c.Height - c.Width) / 2;
					c.Height = c.Width;
					c.Y += m;
				} else {
					m = (c.Width - c.Height) / 2;
					c.Width = c.Height;
					c.X += m;
				}
			}
			// Dimensions are rounded down to multiples of 4 so the half sizes and centre are whole
			// numbers. Example: 103 becomes 100 with a half size of 50.
			c.Width -= c.Width % 4;
			c.Height -= c.Height % 4;
			i = c.Width / 2;
			j = c.Height / 2;
			f = (c.Right + c.Left) / 2;
			g = (c.Top + c.Bottom) / 2;
		}
		internal static void SwapSize(ref Size c) {
			int e;

			e = c.Width;
			c.Width = c.Height;
			c.Height = e;
		}
		internal static void RotateSize(ref Size c, int e) {
			double f = DrawHelpers.DegToRad(e);
			double g = Math.Sin(f);
			double i = Math.Cos(f);
			// This is the bounding box of a w by h box rotated by e degrees. Example: 100x20 at 90
			// degrees becomes 20x100.
			int j = (int)(Math.Abs(c.Width * g) + Math.Abs(c.Height * i));
			int k = (int)(Math.Abs(c.Width * i) + Math.Abs(c.Height * g));

			c.Width = k;
			c.Height = j;
		}
		internal static void RotateRect(ref Rectangle c) {
			int e = c.Width;

			// Swaps width and height about the same centre point.
			c.X += c.Width / 2 - c.Height / 2;
			c.Y += c.Height / 2 - c.Width / 2;
			c.Width = c.Height;
			c.Height = e;
		}
		internal static Rectangle AlignRectangle(ref Rectangle c, ref Size e, StringAlignment f, StringAlignment g, bool i, bool j) {
			Rectangle k;

			k = new Rectangle();
			k.Width = e.Width;
			k.Height = e.Height;

			StringAlignment alignment = f;
			switch (alignment){
				case StringAlignment.Near:
					// Near and Far swap meaning when j (horizontal) or i (vertical) is set. The +1
					// makes the far edge inclusive.
					if (j) 
						k.X = c.Right - e.Width + 1;
					else
						k.X = c.X;
					break;
				case StringAlignment.Far:
					if (j) 
						k.X = c.X;
					else
						k.X = c.Right - e.Width + 1;
					break;
				case StringAlignment.Center:
					k.X = (c.Left + c.Right) / 2 - e.Width / 2;
					break;
			}

			alignment = g;
			switch (alignment){
				case StringAlignment.Near:
					if (i) 
						k.Y = c.Bottom - e.Height + 1;
					else
						k.Y = c.Y;
					break;
				case StringAlignment.Far:
					if (i) 
						k.Y = c.Y;
					else
						k.Y = c.Bottom - e.Height + 1;
					break;
				case StringAlignment.Center:
					k.Y = (c.Top + c.Bottom) / 2 - e.Height / 2;
					break;
			}
			return k;
		}
		internal static Font ShowFontDialog(Font c) {
			using (FontDialog fontDialog = new FontDialog()) {
				fontDialog.Font = c; 
				if (fontDialog.ShowDialog() == DialogResult.OK)
					c = fontDialog.Font;
			}
			return c;
		}
		internal static void FillAndOutline(Graphics c, Color e, Rectangle f) {
			System.Drawing.Color g, i;
			Brush j;
			Pen k;

			// Transparent draws nothing, not even the outline.
			if (e == Color.Transparent) 
				return;

			DrawHelpers.GetDarkShades(e, out g, out i);
			j = new SolidBrush(e);
			k = new Pen(i, 1);
			c.FillRectangle(j, f);
			c.DrawRectangle(k, f);
			j.Dispose();
			k.Dispose();
		}
		internal static String[] SchemeNames {
			get {
				// The list is built once and cached. It is not locked, so concurrent first calls
				// may each build it.
				if (schemeNames == null) {
					ArrayList c = new ArrayList();
						
						Chart.to.ListPaletteNames("Default", c);
						Chart.to.ListPaletteNames("ChartFX5", c);
						Chart.to.ListPaletteNames("DarkPastels", c);
						Chart.to.ListPaletteNames("HighContrast", c);

					schemeNames = (String[])c.ToArray(typeof(String));
				}
				return schemeNames;
			}
		}
		internal static void DrawColorSwatch(Graphics c, Rectangle e, String f, bool g) {
			ColorPalette i;
			Rectangle j;

			i = new ColorPalette(f);

			DrawHelpers.FillAndOutline(c, i.ResolveColor((ElementColor)0, Color.Empty), e);
			j = e;
			j.Inflate(-8, -3);
			DrawHelpers.FillAndOutline(c, i.ResolveColor((ElementColor)2, Color.Empty), j);
			if (g) 
				j.Inflate(-2, -2);
			else 
				j.Inflate(-4, -3);
			// Splits the inner strip into six series cells with 4-pixel spacing.
			j.Width = j.Width / 6 - 3;
			for (int k = 0; k < 6; k++) {
				DrawHelpers.FillAndOutline(c, i.GetSeriesColor(k), j);
				j.X += j.Width + 4;
			}
			if (g)
				c.DrawRectangle(Pens.Black, e);
		}
		internal static void ShowDockMenu(Chart c, IBarImpl e, Point f, Rectangle g, CommandEventHandler i) {
			ICommandBar j = c.Commands;

			if (!g.Contains(f)) {
				IUIObject k = c.ta;
				int m;
				m = k.GetCommandMenu(null, f.X, f.Y);
				j.ShowCommandMenu(null, m, e.Control, f, null, (CommandMenuFlags)1, k);
			} else {
				CommandID n = CommandID.DS;
				switch (e.Docked) {
					// Only the first four dock positions change the preselected item; Left,
					// Left|Bottom and other values keep CommandID.DS.
					case Docked.Left|Docked.Top:
						n = CommandID.DS; 
						break;
					case Docked.Top:
						n = CommandID.DT; 
						break;
					case Docked.Right|Docked.Top:
						n = CommandID.DU; 
						break;
					case Docked.Right:
						n = CommandID.DV; 
						break;
					case Docked.Left:
						break;
					case Docked.Left|Docked.Bottom:
						break;
				}
				// Menu positions are measured as offsets from CommandID.DI.
				j.GetCommandFromPos((int)n - (int)CommandID.DI).Checked = true;
				j.ShowCommandMenu(null, (int)CommandID.DW - (int)CommandID.DI, e.Control, f, i, (CommandMenuFlags)1, null);
			}
		}
		/// <summary>
		/// Indexes 0 to 3 match the order of the dock menu cases; other values leave Docked
		/// unchanged.
		/// </summary>
		internal static void SetDocked(IBarImpl c, int e) {
			int f = e;
			switch (f) {
				case 0:
					c.Docked = Docked.Left|Docked.Top;
					break;
				case 1:
					c.Docked = Docked.Top;
					break;
				case 2:
					c.Docked = Docked.Right|Docked.Top;
					break;
				case 3:
					c.Docked = Docked.Right;
					break;
				default:
					break;
			}
		}
		internal static void FillEnumCombo(ComboBox c, Type e) {
			Array f;
			int g = 0;

			f = Enum.GetValues(e);
			foreach (Object item in f) {
				c.Items.Add(item);
				++g;
			}
			// The dropdown shows at most 12 items before it scrolls.
			c.MaxDropDownItems = Math.Min(g, 12);
		}
		internal static void FillIntCombo(ComboBox c, int e, int f) {
			for (int g = e; g <= f; g++) {
				c.Items.Add(g);
			}
			// Every value from e to f inclusive is shown without scrolling; if f < e, no items are
			// added and the count becomes zero or negative.
			c.MaxDropDownItems = f - e + 1;
		}
		internal static void FillFormattedCombo(ComboBox c, Chart e, String f, int g) {
			int i;
			CultureInfo j = e.sh;

			for (i = 0; i < g; i++) 
				c.Items.Add(e.EF(String.Format(j, f, i)));
			c.MaxDropDownItems = g;
		}
		internal static void SerializeCulture(IPersistBase c, bool e, ref CultureInfo f) {
			// A null culture is stored as null, and loading null gives a null culture.
			String g = (f == null) ? null : f.Name;

			c.Serialize("Culture", ref g, null);
			if (!e) 
				f = (g == null) ? null : new CultureInfo(g);
		}
		internal static double FloorEpsilon(double c) {
			// The small epsilon absorbs floating-point error, so 2.9999999999999996 floors to 3.
			// CeilingEpsilon at 749 mirrors this in the other direction.
			return Math.Floor(c+1e-13);
		}

		internal static double CeilingEpsilon(double c) {
			return Math.Ceiling(c-1e-13);
		}
	}
}
