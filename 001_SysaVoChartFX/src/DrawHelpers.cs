/*
 * Static drawing and geometry helpers used across the chart: integer colour-space conversion and
 * shading, ellipse and angle math, rectangle alignment and rotation, image placement modes,
 * adornment-or-fill painting, clipboard access through user32, and filling of dialog combo boxes.
 * The only mutable static field is schemeNames, which SchemeNames fills once and then reuses. The
 * shading helpers feed each other: GetBevelColors combines the dark and light shade pairs,
 * GetBorderColor picks one shade per BorderEffect, and CreateBorderPen and FillAndOutline draw
 * with the result. The two recursive helpers walk any IEnumerable to push display info or
 * positions down into nested items.
 */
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

		/// <summary>
		/// Each of these user32 calls returns nonzero on success.
		/// </summary>
		[DllImport("user32", EntryPoint = "OpenClipboard")]
		public static extern int OpenClipboard(IntPtr hWnd);

		[DllImport("user32", EntryPoint = "CloseClipboard")]
		public static extern int CloseClipboard();

		[DllImport("user32", EntryPoint = "EmptyClipboard")]
		public static extern int EmptyClipboard();
		
		/// <summary>
		/// 0.7071 is about 1/√2, the cosine and sine of 45 degrees, so each is a unit step's share
		/// along a diagonal.
		/// </summary>
		internal const double DiagonalX = 0.7071;
		internal const double DiagonalY = 0.7071;
		internal const double MaxDouble = Double.MaxValue;

		internal const short Step0 = 0;
		internal const short Step1 = 1;
		internal const short Step2 = 2;
		internal const short Step3 = 3;
		internal const short Step4 = 4;
		internal const short Step5 = 5;

		/// <summary>
		/// HLS components use a 0 to 240 scale and RGB uses 0 to 255; ColorToHls reports
		/// HueUndefined as the hue of greys.
		/// </summary>
		private const int HlsMax = 240;
		private const int RgbMax = 255;
		private const int HueUndefined = 160;

		/// <summary>
		/// Filled on the first read of SchemeNames and returned by every later read.
		/// </summary>
		private static String[] schemeNames;

		internal static void CopyRectangle(out Rectangle c, ref Rectangle e) {
			c = e;
		}
		/// <summary>
		/// Widens to long before multiplying so value * multiplier cannot overflow int; the quotient is
		/// truncated toward zero and divisor must not be zero. Example: MultiplyDivide(100000, 100000,
		/// 1000) gives 10000000.
		/// </summary>
		internal static int MultiplyDivide(int value, int multiplier, int divisor) {
			long product = (long)value * multiplier;
			return (int)(product / divisor);
		}
		internal static void SwapInts(ref int first, ref int second) {
			int temp = first;
			first = second;
			second = temp;
		}
		internal static void SwapDoubles(ref double first, ref double second) {
			double temp = first;
			first = second;
			second = temp;
		}
		/// <summary>
		/// Turns each DockArea ordinal into one bit; for example ordinal 3 gives flag value 8.
		/// </summary>
		internal static SetPropFlag DockAreaToFlag(DockArea dockArea){
			return (SetPropFlag)(1 << (int)dockArea);
		}
		/// <summary>
		/// When dispose is false, or font is null, nothing happens and the caller's reference is
		/// kept.
		/// </summary>
		internal static void ReleaseFont(ref Font font, bool dispose) {
			if (dispose && font != null) {
				font.Dispose();
				font = null;
			}
		}
		internal static void Discard(Object obj) {}
		/// <summary>
		/// Every call returns a new Font, which the caller owns and must dispose.
		/// </summary>
		internal static Font CreateDefaultFont() {
			return new Font("Arial", 8.0f);
		}
		internal static void ApplySmoothing(IGraphicsEx gx, SmoothFlags flags) {
			if (SystemInformation.HighContrast) { // disregard AntiAliasText, it doesn't work in high contrast colors
				flags &= ~SmoothFlags.AntiAliasText;
			}
			gx.Smooth = flags;
		}
		/// <summary>
		/// An object that is both IRequiresDisplayInfo and IEnumerable receives the info itself
		/// first and then its items do; null items stop at the check on entry.
		/// </summary>
		internal static void SetDisplayInfoRecursive(Object obj, IDisplayInfo displayInfo) {
			if (obj == null) return;
			IRequiresDisplayInfo target = obj as IRequiresDisplayInfo;
			if (target != null) {
				target.SetDisplayInfo(displayInfo);
			}
			IEnumerable items = obj as IEnumerable;
			if (items != null) {
				foreach (Object item in items)
					DrawHelpers.SetDisplayInfoRecursive(item, displayInfo);
				return;
			}
		}
		internal static void SetPositionRecursive(object obj, int position) {
			IPositionable positionable = obj as IPositionable;
			if (positionable != null) positionable.Position = position;
			IEnumerable items = obj as IEnumerable;
			if (items != null) {
				// Items are numbered in sequence from position, and nested collections restart from the
				// number their parent item received.
				foreach (object item in items)
					DrawHelpers.SetPositionRecursive(item, position++);
				return;
			}
		}
		/// <summary>
		/// defaultState is the default state of flag. The value is inverted before and after Serialize, so
		/// the stored bool means "differs from default" and writing the default state stores false.
		/// </summary>
		internal static UInt32 SerializeFlag(IPersistBase persist, String name, UInt32 flags, UInt32 flag, bool defaultValue, bool defaultState) {
			// Traced case by case, the stored bool is true exactly when the flag's state equals
			// defaultState. Example: defaultState false with the flag cleared writes true, and
			// reading back false sets the flag.
			bool value = ((flags & flag) != 0);
			if (!defaultState) 
				value = !value;
			persist.Serialize(name, ref value, defaultValue);		
			// After reading, value false means the default state, so defaultState is flipped and the final test
			// sets or clears flag to match.
			if (!value) 
				defaultState = !defaultState;
			if (defaultState) 
				return flags | flag;
			else 
				return flags & ~flag;
		}

		internal static double DegToRad(double degrees) {
			return degrees * Math.PI / 180.0;
		}

		internal static double RadToDeg(double radians) {
			return radians * 180.0 / Math.PI;
		}
		internal static int Clamp(int value, int min, int max) {
			// Min is applied before Max, so if min > max the lower bound min wins.
			value = Math.Min(value, max);
			value = Math.Max(value, min);
			return value;
		}
		/// <summary>
		/// Draw receives rect by ref, so any change it makes applies to the fill that follows. If
		/// its result includes Handled.Draw, the fill is skipped; otherwise, or when there is no
		/// adornment, rect is filled with a solid brush of color.
		/// </summary>
		public static void PaintAdornmentOrFill(IGraphicsEx gx, ref Rectangle rect, IAdornment adornment, Color color, IAdornmentHost host) {
			PaintInfo paintInfo;

			if (adornment != null) {
				paintInfo = new PaintInfo();
				paintInfo.gx = gx;
				paintInfo.adornmentInfo.host = host;
				if ((adornment.Draw(AdornmentItem.ChartArea, gx, ref rect, ref paintInfo.adornmentInfo, ref paintInfo) & Handled.Draw) != 0)
					return;
			}
		
			Brush brush = new SolidBrush(color);
			gx.FillRectangle(brush, rect);
			brush.Dispose();
		}
		/// <summary>
		/// Works like PaintAdornmentOrFill but reuses the caller's PaintInfo, so its gx and
		/// adornmentInfo must already be set before the call.
		/// </summary>
		internal static void PaintAdornmentOrFillInfo(ref PaintInfo paintInfo, ref Rectangle rect, IAdornment adornment, Color color) {
			if (adornment != null && (adornment.Draw(AdornmentItem.ChartArea, paintInfo.gx, ref rect, ref paintInfo.adornmentInfo, ref paintInfo) & Handled.Draw) != 0)
				return;
			
			Brush brush = new SolidBrush(color);
			paintInfo.gx.FillRectangle(brush, rect);
			brush.Dispose();
		}
		/// <summary>
		/// Compares the culture's language code with a list of five; any other culture, including
		/// the invariant one, gives false.
		/// </summary>
		internal static bool IsRightToLeft(CultureInfo culture) {
			return "ar" == culture.TwoLetterISOLanguageName || "he" == culture.TwoLetterISOLanguageName 
				|| "fa" == culture.TwoLetterISOLanguageName || "ur" == culture.TwoLetterISOLanguageName 
				|| "syr" == culture.TwoLetterISOLanguageName;
		}
		/// <summary>
		/// Dark and Raised give the darker shade (6/8), Light gives the light shade (9/8), and
		/// Opposite contrasts with e. Example: white has brightness ≥ 0.5, so it takes the darker
		/// shade, 6 × 256 / 8 = 192 per channel. Any other effect gives Transparent.
		/// </summary>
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
					if (e.GetBrightness() >= 0.5)
						return g;
					else
						return i;
				default:
					return Color.Transparent;
			}
		}
		/// <summary>
		/// Only the width and a non-solid dash style are copied from pen; the caller owns the new
		/// pen and must dispose it.
		/// </summary>
		internal static Pen CreateBorderPen(Pen pen, Color color, BorderEffect effect) {
			color = GetBorderColor(effect, color);
			Pen borderPen = new Pen(color, pen.Width);
			if (pen.DashStyle != DashStyle.Solid)
				borderPen.DashStyle = pen.DashStyle;
			return borderPen;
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
					// Tiles start at the top-left corner and no clip is set here, so the last row
					// and column can extend past e's right and bottom edges.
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
					// Matrix33 scales alpha. A zero j chooses 10% opacity when the background
					// colour i is light and 7.5% when it is dark; any other j is used as the
					// opacity directly.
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
					// Fits the image to 80% of the limiting side with its aspect ratio kept,
					// centred on the other axis. Example: e is 200x100 and the image is 100x100;
					// 20000 > 10000 takes the else branch, giving height 80, width 80, Y = e.Y +
					// 10 and X = e.X + 60.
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
					c.Graphics.DrawImage(f, u, 0, 0, q, r, GraphicsUnit.Pixel, o);
					break;
				default:
					break;
			}
		}

		internal static DateTime FromOADate(double value) {
			return DateTime.FromOADate(value);
		}
		internal static double ToOADate(ref DateTime date) {
			return date.ToOADate();
		}
		internal static object LoadResource(String c, bool e) {
			return DrawHelpers.GetResourceObject(Chart.resourceSet, c, e);
		}
		/// <summary>
		/// The lookup ignores case, and a name that is not found gives null.
		/// </summary>
		internal static object GetResourceObject(ResourceSet c, String e, bool f) {
			Object g = c.GetObject(e, true);
			if (g == null) 
				return null;
			return g;
		}
		/// <summary>
		/// Integer RGB-to-HLS conversion on the 0 to 240 scale; adding half the divisor before each
		/// division rounds the result. It returns hue in e, luminosity in f and saturation in g.
		/// Example: pure red (255,0,0) gives luminosity 61455/510 = 120, saturation 240 and hue 40
		/// − 40 = 0.
		/// </summary>
		internal static void ColorToHls(Color c, out int e, out int f, out int g) {
			int i = c.R, j = (int)c.G, k = (int)c.B;
			int m = (int)Math.Max(Math.Max(i, j), k), n = (int)Math.Min(Math.Min(i, j), k);

			f = ((m + n) * HlsMax + RgbMax) / (2 * RgbMax);

			// Greys have equal channels, so they get zero saturation and no hue; returning here
			// also avoids dividing by m − n = 0 below.
			if (m == n) { 
				g = 0;
				e = HueUndefined;
				return;
			} 

			if (f <= (HlsMax / 2))
				g = ((m - n) * HlsMax + (m + n) / 2) / (m + n);
			else
				g = ((m - n) * HlsMax + (2 * RgbMax - m - n) / 2) / (2 * RgbMax - m - n);

			int o = ((m - i) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			int p = ((m - j) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			int q = ((m - k) * (HlsMax / 6) + (m - n) / 2) / (m - n);
			if (i == m)
				e = q - p;
			else if (j == m)
				e = (HlsMax / 3) + o - q;
			else
				e = (2 * HlsMax / 3) + p - o;

			// Wraps the hue into 0..240, and a value of exactly 240 is kept.
			if (e < 0) e = e + HlsMax;
			if (e > HlsMax) e = e - HlsMax;
		}
		/// <summary>
		/// Piecewise-linear ramp for one channel: from c it rises to e over the first sixth of the
		/// hue circle, holds e up to the half, falls back over the next sixth, then stays at c. The
		/// hue f is wrapped once into range first.
		/// </summary>
		private static int HueToRgb(int c, int e, int f) {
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
		/// <summary>
		/// Inverse of ColorToHls with c as alpha and hue, luminosity and saturation in e, f and g,
		/// each on 0 to 240; channels are scaled back to 0 to 255 with rounding. Example: (120,
		/// 240) gives o = 240 and n = 0, and hue 0 gives back pure red. Zero saturation gives grey
		/// f × 255 / 240, so f = 120 gives 127.
		/// </summary>
		internal static Color HlsToColor(int c, int e, int f, int g) {
			int i, j, k;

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
		/// <summary>
		/// Adding 1 first makes 255 map to exactly 224 and 192 (7 × 256 / 8 and 6 × 256 / 8), while
		/// a zero channel stays 0. Alpha is kept.
		/// </summary>
		internal static void GetDarkShades(Color color, out Color dark, out Color darker) {
			int red = color.R + 1, green = color.G + 1, blue = color.B + 1;

			dark = Color.FromArgb(color.A,
				7 * red / 8, 
				7 * green / 8, 
				7 * blue / 8);
			darker = Color.FromArgb(color.A,
				6 * red / 8, 
				6 * green / 8, 
				6 * blue / 8);
		}
		/// <summary>
		/// A zero channel stays 0, so black has no lighter shade; a channel of 128 gives 144 and
		/// 160.
		/// </summary>
		internal static void GetLightShades(Color color, out Color light, out Color lighter) {
			int red = color.R, green = color.G, blue = color.B;
			
			/* can't let it overflow past 255... */
			light = Color.FromArgb(color.A, 
				Math.Min(0xff, 9 * red / 8), 
				Math.Min(0xff, 9 * green / 8), 
				Math.Min(0xff, 9 * blue / 8));
			lighter = Color.FromArgb(color.A, 
				Math.Min(0xff, 10 * red / 8), 
				Math.Min(0xff, 10 * green / 8), 
				Math.Min(0xff, 10 * blue / 8));
		}
		internal static void GetBevelColors(Color color, out Color dark, out Color darker, out Color light, out Color lighter) {
			DrawHelpers.GetDarkShades(color, out dark, out darker);
			DrawHelpers.GetLightShades(color, out light, out lighter);
		}

		/// <exclude/>
		public static void SetClipboard(Control c, int e, IntPtr f) {
			if (DrawHelpers.OpenClipboard(c.Handle) != 0) {
				DrawHelpers.EmptyClipboard();
				DrawHelpers.SetClipboardData(e, f);
				DrawHelpers.CloseClipboard();
			}
		}

		/// <summary>
		/// With no Control owner, a Graphics for hwnd zero, the screen, is wrapped instead.
		/// </summary>
		internal static IGraphicsEx CreateGraphics(object owner) {
			Graphics graphics;
			Control control = owner as Control;
			if (control != null)
				graphics = control.CreateGraphics();
			else
				graphics = Graphics.FromHwnd(IntPtr.Zero);
			return new GraphicsEx(graphics);
		}
		/// <summary>
		/// Only a single X, Y, Width or Height flag moves the rectangle; X|Y and any other value
		/// leave it unchanged.
		/// </summary>
		internal static void OffsetRectByFlag(ref Rectangle rect, SetPropFlag flag, int offset) {
			switch (flag){
				case SetPropFlag.X:
					rect.X += offset;
					break;
				case SetPropFlag.Y:
					rect.Y += offset;
					break;
				case SetPropFlag.Width:
					rect.Width += offset;
					break;
				case SetPropFlag.Height:
					rect.Height += offset;
					break;
				case SetPropFlag.X | SetPropFlag.Y:
					break;
				default:
					break;
			}
		}
		/// <summary>
		/// Both rectangles are converted from width/height form to edge form (right = left + width)
		/// before SubtractRects receives them along with f.
		/// </summary>
		internal static Rectangle[] SubtractRectangles(ref Rectangle c, ref Rectangle e, int f) {
			RECT g = new RECT();

			g.left = c.X;
			g.top = c.Y;
			g.right = g.left + c.Width;
			g.bottom = g.top + c.Height;

			RECT i = new RECT();

			i.left = e.X;
			i.top = e.Y;
			i.right = i.left + e.Width;
			i.bottom = i.top + e.Height;

			return DrawHelpers.SubtractRects(ref g, ref i, f);
		}
		/// <summary>
		/// Adds or removes whole turns until degrees lies in 0..360, and both 0 and 360 are kept.
		/// For example, 725 becomes 5 and −30 becomes 330.
		/// </summary>
		internal static void NormalizeDegrees(ref double degrees) {
			while (degrees > 360) 
				degrees = degrees - 360; 
			while (degrees < 0) 
				degrees = degrees + 360; 
		}
		internal static double GetAngle(double degrees, int radiusX, int radiusY) {
			double angle, x, y;

			// Projects the angle onto an ellipse with radii radiusX and radiusY, so the returned angle is the
			// ellipse's apparent angle. Example: 45 degrees on a 2:1 ellipse gives about 26.6.
			DrawHelpers.GetPointOnCircle(degrees, radiusX, radiusY, 0, 0, out x, out y);

			// Atan only covers −90..90, so a negative x adds 180 to reach the left half, and a
			// zero x means straight up or down.
			if (x != 0) {
				angle = DrawHelpers.RadToDeg(Math.Atan(y / x)); 
				if (x < 0) 
					angle += 180; 
			} else {
				if (y < 0)
					angle = -90; 
				else
					angle = 90;
			}
			// Negative results move into 0..360 only when the input was positive, so a negative
			// input keeps a negative result. Example: 300 degrees on a circle gives atan(−1.732) =
			// −60, which becomes 300.
			if (angle < 0 && degrees > 0) 
				angle += 360; 
			return angle; 
		}
		/// <summary>
		/// Example: 90 degrees with radii 10 and 5 about (0,0) gives x ≈ 0 and y = 5.
		/// </summary>
		internal static void GetPointOnCircle(double degrees, int radiusX, int radiusY, int centerX, int centerY, out double x, out double y) {
			double sin, cos;

			double radians = DrawHelpers.DegToRad(degrees);
			sin = Math.Sin(radians);
			cos = Math.Cos(radians);
			if (sin == 0 && cos == 0) {
				sin = 0;
				cos = 1;
			}
			y = centerY + radiusY * sin;
			x = centerX + radiusX * cos;
		}
		/// <summary>
		/// Floor(v + 0.5) rounds halves upward, so −2.5 becomes −2 and 2.5 becomes 3.
		/// </summary>
		internal static void GetPointOnCircleInt(double degrees, int radiusX, int radiusY, int centerX, int centerY, out int x, out int y) {
			double exactX, exactY;

			DrawHelpers.GetPointOnCircle(degrees, radiusX, radiusY, centerX, centerY, out exactX, out exactY);
			y = (int)Math.Floor(exactY + 0.5);
			x = (int)Math.Floor(exactX + 0.5);
		}
		/// <summary>
		/// Gives the ellipse's polar radius in the direction of point (c,e), ab/√(a²sin² + b²cos²),
		/// minus the point's distance from the centre (f,g); a negative result means the point lies
		/// outside. A point level with or directly above or below the centre returns the larger
		/// radius. Example: radii 10 and 10 with the point at offset (3,4) gives 10 − 5 = 5.
		/// </summary>
		private static double GetEllipseDistance(int c, int e, int f, int g, int i, int j) {
			double k, m, n; 

			double o = 0;

			c -= f; 
			e -= g; 
			if (c == 0 || e == 0) 
				return Math.Max(i, j); 
			k = (double)e / (double)c; 
			o = Math.Atan(k);
			double p, q, r;
			r = Math.Sin(o);
			n = Math.Cos(o);
			p = (double)i * i;
			q = (double)j * j;
			n = Math.Sqrt(p * q / (p * r * r + q * n * n));
			m = Math.Sqrt(c * c + e * e);
			return n - m; 
		}
		internal static bool MoveRectToEdge(ref Rectangle rect, ref Rectangle ellipse, double angle) {
			int centerX, centerY;
			int radiusX = ellipse.Width / 2;
			int radiusY = ellipse.Height / 2;
			centerX = (ellipse.X + ellipse.Right) / 2;
			centerY = (ellipse.Y + ellipse.Bottom) / 2;

			double minDistance;
			double distance = DrawHelpers.GetEllipseDistance(rect.Right, rect.Y, centerX, centerY, radiusX, radiusY);
			// Any corner outside the ellipse aborts the move and leaves rect unchanged.
			if (distance < 0) return false;
			minDistance = distance;
			distance = DrawHelpers.GetEllipseDistance(rect.Right, rect.Bottom, centerX, centerY, radiusX, radiusY);
			if (distance < 0) return false;
			if (distance < minDistance) minDistance = distance;
			distance = DrawHelpers.GetEllipseDistance(rect.X, rect.Bottom, centerX, centerY, radiusX, radiusY);
			if (distance < 0) return false;
			if (distance < minDistance) minDistance = distance;
			distance = DrawHelpers.GetEllipseDistance(rect.X, rect.Y, centerX, centerY, radiusX, radiusY);
			if (distance < 0) return false;
			if (distance < minDistance) minDistance = distance;

			// Moves rect toward angle in radians by half the smallest corner clearance.
			rect.X += (int)(minDistance * Math.Cos(angle) / 2);
			rect.Y += (int)(minDistance * Math.Sin(angle) / 2);
			return true;
		}
		/// <summary>
		/// rect is changed in place. With square set, the longer side is cut to the shorter one and
		/// centred; then both sides are trimmed down to multiples of 4. Example: 103x80 becomes
		/// 80x80 with X += 11, giving radii 40 and 40.
		/// </summary>
		internal static void GetSquareMetrics(ref Rectangle rect, bool is3D, out int centerX, out int centerY, out int radiusX, out int radiusY, bool square) {
			if (square) {
				int offset;

				if (rect.Width < rect.Height) {
					offset = (rect.Height - rect.Width) / 2;
					rect.Height = rect.Width;
					rect.Y += offset;
				} else {
					offset = (rect.Width - rect.Height) / 2;
					rect.Width = rect.Height;
					rect.X += offset;
				}
			}
			rect.Width -= rect.Width % 4;
			rect.Height -= rect.Height % 4;
			radiusX = rect.Width / 2;
			radiusY = rect.Height / 2;
			centerX = (rect.Right + rect.Left) / 2;
			centerY = (rect.Top + rect.Bottom) / 2;
		}
		internal static void SwapSize(ref Size size) {
			int width;

			width = size.Width;
			size.Width = size.Height;
			size.Height = width;
		}
		internal static void RotateSize(ref Size size, int degrees) {
			double radians = DrawHelpers.DegToRad(degrees);
			double sin = Math.Sin(radians);
			double cos = Math.Cos(radians);
			// This is the bounding box of a w by h box rotated by degrees. Example: 100x20 at 90
			// degrees becomes 20x100.
			int height = (int)(Math.Abs(size.Width * sin) + Math.Abs(size.Height * cos));
			int width = (int)(Math.Abs(size.Width * cos) + Math.Abs(size.Height * sin));

			size.Width = width;
			size.Height = height;
		}
		/// <summary>
		/// Swaps width and height about the same centre; for example (0,0,100,20) becomes
		/// (40,−40,20,100).
		/// </summary>
		internal static void RotateRect(ref Rectangle rect) {
			int width = rect.Width;

			rect.X += rect.Width / 2 - rect.Height / 2;
			rect.Y += rect.Height / 2 - rect.Width / 2;
			rect.Width = rect.Height;
			rect.Height = width;
		}
		internal static Rectangle AlignRectangle(ref Rectangle rect, ref Size size, StringAlignment horizontal, StringAlignment vertical, bool invertVertical, bool invertHorizontal) {
			Rectangle result;

			result = new Rectangle();
			result.Width = size.Width;
			result.Height = size.Height;

			StringAlignment alignment = horizontal;
			switch (alignment){
				case StringAlignment.Near:
					// Near and Far swap meaning when invertHorizontal or invertVertical is set. The +1
					// makes the far edge inclusive.
					if (invertHorizontal) 
						result.X = rect.Right - size.Width + 1;
					else
						result.X = rect.X;
					break;
				case StringAlignment.Far:
					if (invertHorizontal) 
						result.X = rect.X;
					else
						result.X = rect.Right - size.Width + 1;
					break;
				case StringAlignment.Center:
					// Each half is rounded down on its own, so a rect from 0 to Right 11 with
					// width 5 gives 5 − 2 = 3. The result is not clipped to rect.
					result.X = (rect.Left + rect.Right) / 2 - size.Width / 2;
					break;
			}

			alignment = vertical;
			switch (alignment){
				case StringAlignment.Near:
					if (invertVertical) 
						result.Y = rect.Bottom - size.Height + 1;
					else
						result.Y = rect.Y;
					break;
				case StringAlignment.Far:
					if (invertVertical) 
						result.Y = rect.Y;
					else
						result.Y = rect.Bottom - size.Height + 1;
					break;
				case StringAlignment.Center:
					result.Y = (rect.Top + rect.Bottom) / 2 - size.Height / 2;
					break;
			}
			return result;
		}
		/// <summary>
		/// Modal; the incoming font is returned unchanged unless the user confirms with OK.
		/// </summary>
		internal static Font ShowFontDialog(Font font) {
			using (FontDialog fontDialog = new FontDialog()) {
				fontDialog.Font = font; 
				if (fontDialog.ShowDialog() == DialogResult.OK)
					font = fontDialog.Font;
			}
			return font;
		}
		/// <summary>
		/// Transparent skips all drawing; otherwise the fill is outlined in the darker (6/8) shade,
		/// which DrawRectangle places one pixel further right and down than the fill.
		/// </summary>
		internal static void FillAndOutline(Graphics graphics, Color color, Rectangle rect) {
			System.Drawing.Color dark, darker;
			Brush brush;
			Pen pen;

			if (color == Color.Transparent) 
				return;

			DrawHelpers.GetDarkShades(color, out dark, out darker);
			brush = new SolidBrush(color);
			pen = new Pen(darker, 1);
			graphics.FillRectangle(brush, rect);
			graphics.DrawRectangle(pen, rect);
			brush.Dispose();
			pen.Dispose();
		}
		/// <summary>
		/// Built once from four palette groups in this order and cached, so every caller shares the
		/// same array.
		/// </summary>
		internal static String[] SchemeNames {
			get {
				if (schemeNames == null) {
					ArrayList names = new ArrayList();
						
						Chart.sharedPalette.ListPaletteNames("Default", names);
						Chart.sharedPalette.ListPaletteNames("ChartFX5", names);
						Chart.sharedPalette.ListPaletteNames("DarkPastels", names);
						Chart.sharedPalette.ListPaletteNames("HighContrast", names);

					schemeNames = (String[])names.ToArray(typeof(String));
				}
				return schemeNames;
			}
		}
		/// <summary>
		/// Draws a preview of a scheme: an outer box in palette element 0, an inset box in element
		/// 2, then six series colours side by side. Example: an enabled swatch 100 wide shrinks to
		/// 84 and then 80, so each cell is 80/6 − 3 = 10 wide with a step of 14, and six cells fill
		/// exactly 80.
		/// </summary>
		internal static void DrawColorSwatch(Graphics graphics, Rectangle rect, String schemeName, bool enabled) {
			ColorPalette palette;
			Rectangle cell;

			palette = new ColorPalette(schemeName);

			DrawHelpers.FillAndOutline(graphics, palette.ResolveColor((ElementColor)0, Color.Empty), rect);
			cell = rect;
			cell.Inflate(-8, -3);
			DrawHelpers.FillAndOutline(graphics, palette.ResolveColor((ElementColor)2, Color.Empty), cell);
			if (enabled) 
				cell.Inflate(-2, -2);
			else 
				cell.Inflate(-4, -3);
			cell.Width = cell.Width / 6 - 3;
			for (int k = 0; k < 6; k++) {
				DrawHelpers.FillAndOutline(graphics, palette.GetSeriesColor(k), cell);
				cell.X += cell.Width + 4;
			}
			// Only an enabled swatch gets a black frame.
			if (enabled)
				graphics.DrawRectangle(Pens.Black, rect);
		}
		/// <summary>
		/// Outside clientRect, the surface's own command menu for that point opens. Inside it, the
		/// dock menu opens with handler passed along; Left and Left|Bottom keep the DS default.
		/// </summary>
		internal static void ShowDockMenu(Chart chart, IBarImpl bar, Point point, Rectangle clientRect, CommandEventHandler handler) {
			ICommandBar commands = chart.Commands;

			if (!clientRect.Contains(point)) {
				IUIObject uiObject = chart.surface;
				int menu;
				menu = uiObject.GetCommandMenu(null, point.X, point.Y);
				commands.ShowCommandMenu(null, menu, bar.Control, point, null, (CommandMenuFlags)1, uiObject);
			} else {
				CommandID commandId = CommandID.DS;
				switch (bar.Docked) {
					case Docked.Left|Docked.Top:
						commandId = CommandID.DS; 
						break;
					case Docked.Top:
						commandId = CommandID.DT; 
						break;
					case Docked.Right|Docked.Top:
						commandId = CommandID.DU; 
						break;
					case Docked.Right:
						commandId = CommandID.DV; 
						break;
					case Docked.Left:
						break;
					case Docked.Left|Docked.Bottom:
						break;
				}
				// Menu positions count from CommandID.DI, so an ID's position is its value minus
				// DI; the current dock item is checked before the menu opens.
				commands.GetCommandFromPos((int)commandId - (int)CommandID.DI).Checked = true;
				commands.ShowCommandMenu(null, (int)CommandID.DW - (int)CommandID.DI, bar.Control, point, handler, (CommandMenuFlags)1, null);
			}
		}
		/// <summary>
		/// Indexes 0 to 3 use the same four dock values, in the same order, as the switch in
		/// ShowDockMenu; any other index leaves bar.Docked as it was.
		/// </summary>
		internal static void SetDocked(IBarImpl bar, int index) {
			switch (index) {
				case 0:
					bar.Docked = Docked.Left|Docked.Top;
					break;
				case 1:
					bar.Docked = Docked.Top;
					break;
				case 2:
					bar.Docked = Docked.Right|Docked.Top;
					break;
				case 3:
					bar.Docked = Docked.Right;
					break;
				default:
					break;
			}
		}
		/// <summary>
		/// Adds each value in the order Enum.GetValues returns them; the drop-down shows at most 12
		/// rows, so 20 values still show 12.
		/// </summary>
		internal static void FillEnumCombo(ComboBox c, Type e) {
			Array f;
			int g = 0;

			f = Enum.GetValues(e);
			foreach (Object item in f) {
				c.Items.Add(item);
				++g;
			}
			c.MaxDropDownItems = Math.Min(g, 12);
		}
		/// <summary>
		/// Adds e through f inclusive and sizes the drop-down to show all f − e + 1 items.
		/// </summary>
		internal static void FillIntCombo(ComboBox c, int e, int f) {
			for (int g = e; g <= f; g++) {
				c.Items.Add(g);
			}
			c.MaxDropDownItems = f - e + 1;
		}
		/// <summary>
		/// Builds g resource keys by formatting f with 0 to g − 1 in the chart's culture and adds
		/// the strings found; for example, f "Name{0}" with g 3 looks up Name0, Name1 and Name2.
		/// </summary>
		internal static void FillFormattedCombo(ComboBox c, Chart e, String f, int g) {
			int i;
			CultureInfo j = e.Culture;

			for (i = 0; i < g; i++) 
				c.Items.Add(e.GetString(String.Format(j, f, i)));
			c.MaxDropDownItems = g;
		}
		/// <summary>
		/// One call both writes and reads. When storing, the culture's name (null when there is no
		/// culture) goes out; when loading, the name that was read rebuilds the CultureInfo, and
		/// null gives null.
		/// </summary>
		internal static void SerializeCulture(IPersistBase persist, bool storing, ref CultureInfo culture) {
			String name = (culture == null) ? null : culture.Name;

			persist.Serialize("Culture", ref name, null);
			if (!storing) 
				culture = (name == null) ? null : new CultureInfo(name);
		}
		/// <summary>
		/// Adding 1e-13 before flooring lets values a rounding error below a whole number reach it:
		/// 2.9999999999999996 gives 3.
		/// </summary>
		internal static double FloorEpsilon(double value) {
			return Math.Floor(value+1e-13);
		}

		/// <summary>
		/// Likewise, 3.0000000000000004 rounds up to 3 rather than 4.
		/// </summary>
		internal static double CeilingEpsilon(double value) {
			return Math.Ceiling(value-1e-13);
		}
	}
}
