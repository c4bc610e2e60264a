/*
 * Reads border definitions as positional integers and strings from a resource stream, gathers the
 * numbered border bitmaps and tint masks they name, and paints them with GDI+. The BorderImages
 * constructor loads the images, calls Load for the geometry and flags, then adds masks and sizes.
 * BuildPainter wraps the result in a BitmapBorderPainter that shares those same arrays. The
 * painter tints masks through a cached ImageAttributes built from its color and draws single
 * pieces, tiled edges and external corners. Stock images sit in static arrays shared by every
 * instance and are never disposed per instance.
 */
using System;
using System.Collections.Specialized;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;
using System.Reflection;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Borders {
	/// <summary>
	/// Holds the geometry and flags that Load reads. Subclasses supply the images and build the
	/// painter; the painters read Padding, TileSize and Options back from here.
	/// </summary>
	internal abstract class BorderDefinition : IDisposable {
		internal Rectangle TileSize;
		internal Rectangle InnerInset;
		internal Rectangle Padding;
		internal Rectangle ClipInset;
		internal Rectangle OuterInset;
		internal Rectangle Offsets;
		internal Rectangle Spacing;
		internal int CornerRadius;
		internal int EdgeSpacing;
		internal string MaskFileName;
		internal string ImageFileName;
		internal BorderFlags Options;
		internal AdornmentSlot[] Elements;
		internal BorderPiece[] Pieces;
		internal Rectangle ImageRect;
		internal Rectangle SizeRect;
		internal BorderType Type;
		internal BorderPiece[] GradientPieces;
		internal LinearGradientMode GradientMode;
		internal ElementColor ColorElement;

		public abstract void Dispose();
		public abstract BorderPainter BuildPainter ();

		/// <summary>
		/// Consumes four integers in X, Y, Width, Height order. Several fields hold insets rather
		/// than true rectangles: InsetRect treats Width and Height as right and bottom amounts.
		/// </summary>
		internal static Rectangle ReadRect (ResourceExtractor g) {
			int i = g.GetInteger ();
			int j = g.GetInteger ();
			int k = g.GetInteger ();
			int n = g.GetInteger ();
			return new Rectangle(i, j, k, n);
		}

		/// <summary>
		/// A count of zero yields null, not an empty array, so callers test for null. Each piece
		/// then consumes five integers: the flags, then four values.
		/// </summary>
		internal static BorderPiece[] ReadPieces (ResourceExtractor g) {
			int i;

			int j = g.GetInteger ();
			if (j == 0)
				return null;
			BorderPiece[] k = new BorderPiece[j];
			for (i = 0; i < j; i ++) {
				k[i].bq = (PieceFlags)g.GetInteger ();
				k[i].bm = g.GetInteger ();
				k[i].bn = g.GetInteger ();
				k[i].bo = g.GetInteger ();
				k[i].bp = g.GetInteger ();
			}
			return k;
		}

		/// <summary>
		/// Enum.Parse matches the stored name without regard to case and throws ArgumentException
		/// when the name is unknown.
		/// </summary>
		private object ParseEnum (ResourceExtractor g, System.Type n) {
			String s = g.GetString ();
			return Enum.Parse (n, s, true);
		}

		/// <summary>
		/// Values are positional, so the reads below must stay in exactly this order. When s is
		/// null, the config name is derived from n with its extension replaced by ".txt". If g is
		/// null or OpenData fails, every field keeps its default.
		/// </summary>
		protected void Load (ResourceExtractor g, string n, string s) {
			if (g != null) {
				if (s == null)
					s = g.GetNameMask (null, n, ".txt", ResourceNameOptions.ReplaceExtension);
				if (g.OpenData(s)) {
					this.Options = (BorderFlags) g.GetInteger ();
					// The type name is stored only when the BuiltIn flag is set; reading it
					// otherwise would shift every later value.
					if ((this.Options & BorderFlags.BuiltIn) != 0)
						this.Type = (BorderType) ParseEnum (g, typeof(BorderType));
					this.ImageFileName = g.GetString ();
					this.MaskFileName = g.GetString ();
					this.InnerInset = ReadRect (g);
					this.Padding = ReadRect (g);
					this.OuterInset = ReadRect (g);
					this.TileSize = ReadRect (g);
					this.Spacing = ReadRect (g);
					this.CornerRadius = g.GetInteger ();
					this.Offsets = ReadRect (g);
					this.EdgeSpacing = g.GetInteger ();
					this.ImageRect = ReadRect (g);
					this.SizeRect = ReadRect (g);
					this.Pieces = ReadPieces (g);
					this.ClipInset = ReadRect (g);
					// A count of zero leaves Elements null.
					int nElements = g.GetInteger ();
					if (nElements != 0) {
						this.Elements = new AdornmentSlot[nElements];
						for (int j = 0; j < nElements; j ++)
							this.Elements[j] = new AdornmentSlot(g);
					}
					// This tests the flags as stored. The constructor adds Inner only after Load
					// returns, so the gradient block is read only when the data itself sets Inner.
					if ((this.Options & BorderFlags.Inner) != 0) {
						this.GradientMode = (LinearGradientMode) ParseEnum (g, typeof(LinearGradientMode));
						this.ColorElement = (ElementColor) ParseEnum (g, typeof(ElementColor));
						this.GradientPieces = ReadPieces (g);
					}
					g.CloseData ();
				}
			}
		}

		/// <summary>
		/// Mirrors the start of Load without reading the rest. It skips the type name when BuiltIn
		/// is set and returns the image file name through s. If the data can't be opened, it
		/// returns 0 and sets s to null.
		/// </summary>
		public static BorderFlags ReadHeader (ResourceExtractor g, String n, out String s) {
			BorderFlags val = 0;

			if (g.OpenData(n)) {
				val = (BorderFlags) g.GetInteger ();
				if ((val & BorderFlags.BuiltIn) != 0)
					g.GetString ();
				s = g.GetString ();
				g.CloseData ();
			}
			else
				s = null;
			return val;
		}
	}

	/// <summary>
	/// Images holds one slot per numbered piece. Slot 0 stays null, 1 to 8 are the main pieces, 9
	/// to 14 the side images, 15 to 18 the inner set and 19 to 22 the extra inner set. The array
	/// stops at 15 or 19 entries when later sets are absent.
	/// </summary>
	internal sealed class BorderImages : BorderDefinition
	{
		internal Bitmap[] Images;
		internal Size[] ImageSizes;
		internal Bitmap[] MaskImages;
		internal Bitmap[] CornerImages;
		internal static Bitmap[] StockImages;
		internal static Bitmap[] StockMasks;

		public BorderImages (ResourceExtractor resExtractor, ResourceExtractor resExtractorMask, ResourceExtractor resExtractorConfig, String sFileName,  String sConfig, Bitmap bmp) {
			String sMask;
			int i, j, k, n;

			CultureInfo culture = CultureInfo.InvariantCulture;

			System.Collections.ArrayList al = new System.Collections.ArrayList(15);
			// Slot 0 is kept empty so list positions equal the slot numbers used in resource names
			// and in part indices.
			al.Add (null);

			if (bmp == null)
				bmp = (Bitmap) resExtractor.GetImage (sFileName);
			al.Add (bmp);

			// Load must run before the flag tests below, since it fills Options and MaskFileName.
			this.Load (resExtractorConfig, sFileName, sConfig);

			// sMask is a composite format string whose argument is the slot number;
			// String.Format(culture, sMask, i) gives the resource name for slot i.
			sMask = resExtractor.GetNameMask (null, sFileName, null, ResourceNameOptions.Numbered | ResourceNameOptions.ReplaceExtension);

			// Slots 2 to 8 are always added, keeping whatever GetImage returns, null included.
			for (i = 2; i < 9; i ++) {
				bmp = (Bitmap) resExtractor.GetImage (String.Format(culture, sMask, i));
				al.Add (bmp);
			}

			// With NoSideImages, nulls pad slots 9 to 14 so the inner slots still start at index
			// 15.
			if ((Options & BorderFlags.NoSideImages) != 0) {
				for (i = 9; i < 15; i ++)
					al.Add (null);
			}
			else
				AddImages (culture, 9, 15, sMask, resExtractor, al, true);

			// n picks which eight of the sixteen stock bitmaps to use: 0 to 7 with AlternateStock,
			// otherwise 8 to 15.
			if ((Options & BorderFlags.AlternateStock) != 0)
				n = 0;
			else
				n = 8;
			// BuiltIn sets both inner flags without adding inner images, so Images ends with 15
			// entries.
			if ((Options & BorderFlags.BuiltIn) != 0)
				Options |= BorderFlags.Inner | BorderFlags.InnerExtra;
			else if ((Options & (BorderFlags.AlternateStock | BorderFlags.Stock)) != 0) {
				// Stock borders take eight shared stock bitmaps for slots 15 to 22.
				LoadStockImages ();
				Options |= BorderFlags.Inner | BorderFlags.InnerExtra;
				for (i = 15, j = n; i < 23; i ++, j ++)
					al.Add (StockImages[j]);
			}
			else if (AddImages (culture, 15, 19, sMask, resExtractor, al, false)) {
				Options |= BorderFlags.Inner;
				if (AddImages (culture, 19, 23, sMask, resExtractor, al, false))
					Options |= BorderFlags.InnerExtra;
			}

			// j is the final slot count, 15, 19 or 23, and sizes both MaskImages and ImageSizes.
			this.Images = (Bitmap[]) al.ToArray(typeof(Bitmap));
			j = this.Images.Length;

			if (this.MaskFileName != null && this.MaskFileName.Length > 0) {
				if (resExtractorMask == null)
					resExtractorMask = BorderUtils.gw (resExtractorConfig, this.MaskFileName);
				if (resExtractorMask != null) {
					// Masks use the same length and slot numbers as Images, so one index selects
					// both.
					this.MaskImages = new Bitmap[j];
					sMask = resExtractorMask.GetNameMask (null, "Mask01.bmp", null, ResourceNameOptions.Numbered);
					LoadMasks (culture, 1, 9, sMask, resExtractorMask, this.MaskImages, 1);
					if ((Options & BorderFlags.NoSideImages) == 0)
						LoadMasks (culture, 9, 15, sMask, resExtractorMask, this.MaskImages, 9);
					if ((Options & BorderFlags.BuiltIn) == 0) {
						if ((Options & (BorderFlags.AlternateStock | BorderFlags.Stock)) != 0) {
							for (i = 15, k = n; i < 23; i ++, k ++)
								this.MaskImages[i] = StockMasks[k];
						}
						else {
							// If an inner mask set is incomplete, its flag is cleared. InnerExtra
							// is tried only while Inner survives.
							if ((Options & BorderFlags.Inner) != 0)
								if (!LoadMasks (culture, 15, 19, sMask, resExtractorMask, this.MaskImages, 15))
									Options &= ~BorderFlags.Inner;
							if ((Options & BorderFlags.Inner) != 0 && (Options & BorderFlags.InnerExtra) != 0)
								if (!LoadMasks (culture, 19, 23, sMask, resExtractorMask, this.MaskImages, 19))
									Options &= ~BorderFlags.InnerExtra;
						}
					}
				}
			}

			// Each size comes from the image, else from the mask, else stays 0 by 0. Slot 0 is
			// never filled.
			this.ImageSizes = new Size[j];
			for (i = 1; i < j; i ++)
				if (this.Images[i] != null)
					this.ImageSizes[i] = this.Images[i].Size;
				else if (this.MaskImages != null && this.MaskImages[i] != null)
					this.ImageSizes[i] = this.MaskImages[i].Size;

			// Four external corner masks fill CornerImages[0] to [3] from resource numbers 1 to 4.
			if ((Options & BorderFlags.ExternalCorners) != 0) {
				this.CornerImages = new Bitmap[4];
				sMask = resExtractorMask.GetNameMask (null, "MaskExt01.bmp", null, ResourceNameOptions.Numbered);
				LoadMasks (culture, 1, 5, sMask, resExtractorMask, this.CornerImages, 0);
			}
		}

		/// <summary>
		/// Runs at most once, because the static arrays are filled on the first call. The extractor
		/// is disposed, but the bitmaps stay in use.
		/// </summary>
		private static void LoadStockImages () {
			if (BorderImages.StockImages != null)
				return;
			CultureInfo culture = CultureInfo.InvariantCulture;
			BorderImages.StockImages = new Bitmap[16];
			BorderImages.StockMasks = new Bitmap[16];
			ResourceExtractor resExtractor = new StockResourceExtractor ("Res.", "Stock");
			String mask = resExtractor.GetNameMask (null, "border01.bmp", null, ResourceNameOptions.Numbered);
			LoadImages (culture, 0, 16, mask, resExtractor, BorderImages.StockImages, 0);
			mask = resExtractor.GetNameMask (null, "Mask01.bmp", null, ResourceNameOptions.Numbered);
			LoadMasks (culture, 0, 16, mask, resExtractor, BorderImages.StockMasks, 0);
			resExtractor.Dispose ();
		}

		/// <summary>
		/// Appends the images for start to end - 1. When bMust is true, nulls are appended too.
		/// Otherwise the first null removes the j images this call added and returns false.
		/// Example: start 15, end 19, slot 17 missing: 15 and 16 are added, then removed.
		/// </summary>
		private static bool AddImages (CultureInfo culture, int start, int end, String mask, ResourceExtractor resExtractor, System.Collections.ArrayList bitmaps, bool bMust) {
			int i, j;
			Bitmap bmp;
			int first = bitmaps.Count;
			for (j = 0, i = start; i < end; i ++) {
				bmp = (Bitmap) resExtractor.GetImage (String.Format(culture, mask, i));
				if (bmp == null && !bMust) {
					bitmaps.RemoveRange (first, j);
					return false;
				}
				bitmaps.Add (bmp);
				j ++;
			}
			return true;
		}

		/// <summary>
		/// Writes from offset j, stores nulls as they come, and always returns true.
		/// </summary>
		private static bool LoadImages (CultureInfo culture, int start, int end, String mask, ResourceExtractor resExtractor, Bitmap[] bitmaps, int j) {
			for (int i = start; i < end; i++)
				bitmaps[j ++] = (Bitmap) resExtractor.GetImage (String.Format(culture, mask, i));
			return true;
		}

		/// <summary>
		/// Stops at the first missing image and returns false; entries already stored remain. Black
		/// is made transparent in place on each bitmap, so only the non-black mask pixels are
		/// drawn.
		/// </summary>
		private static bool LoadMasks (CultureInfo culture, int start, int end, String mask, ResourceExtractor resExtractor, Image[] images, int j) {
			for (int i = start; i < end; i++) {
				Image im = resExtractor.GetImage(String.Format(culture, mask, i));
				if (im == null)
					return false;
				images[j ++] = im;
				Bitmap bmp = im as Bitmap;
				if (bmp != null)
					bmp.MakeTransparent(Color.Black);
			}
			return true;
		}

		/// <summary>
		/// Stock bitmaps are shared by every instance, so they are skipped. Corner masks are never
		/// stock and are always disposed.
		/// </summary>
		public override void Dispose () {
			if (this.Images != null) {
				foreach (Image im in this.Images)
					if (im != null && !IsStock (im))
						im.Dispose ();
			}
			if (this.MaskImages != null) {
				foreach (Image im in this.MaskImages)
					if (im != null && !IsStock (im))
						im.Dispose ();
			}
			if (this.CornerImages != null) {
				foreach (Image im in this.CornerImages)
					if (im != null)
						im.Dispose ();
			}
		}

		/// <summary>
		/// The painter references these same arrays, so disposing this definition also invalidates
		/// the painter's images.
		/// </summary>
		public override BorderPainter BuildPainter() {
			return new BitmapBorderPainter (this);
		}

		/// <summary>
		/// Compares by reference with a linear search through both static arrays.
		/// </summary>
		private static bool IsStock (Image im) {
			return (StockImages != null && Array.IndexOf (StockImages, im) >= 0)
				|| (StockMasks != null && Array.IndexOf (StockMasks, im) >= 0);
		}
	}

	/// <summary>
	/// FillColor records the color the cached ColorAttributes was built for. UpdateColor and the
	/// Color setter keep the two in step.
	/// </summary>
	internal abstract class BorderPainter {
		internal Color FillColor;
		internal ImageAttributes ColorAttributes;
		internal Color BaseColor;
		internal IAdornment Adornment;
		internal IFrameAmbient FrameAmbient;

		public abstract void PaintBorder (ref PaintInfo g, AdornmentPart n, ref Rectangle r, ref Rectangle s, ref AdornmentState state);
		public abstract void PaintRepeated (ref PaintInfo g, AdornmentPart n, ref Rectangle r, ref Rectangle s, int i, bool b, ref AdornmentState state);
		public abstract Size GetPieceSize (AdornmentPart n);

		public BorderPainter() {}

		public virtual void Dispose () {
			if (this.ColorAttributes != null) {
				this.ColorAttributes.Dispose ();
				this.ColorAttributes = null;
			}
		}

		public void SetDefaultBorder (BorderType type) {
			this.Adornment = new DefaultBorder (type);
		}

		public abstract void PaintCorners(ref PaintInfo g, ref Rectangle r) ;

		/// <summary>
		/// Trims the width so that the span between the two top pieces is a whole number of
		/// TileSize.Top tiles. Height is trimmed the same way with TileSize.Left. Example: width
		/// 100, top pieces 10 and 12 wide, tile 8: i = 78, 78 % 8 = 6, so the width becomes 94.
		/// </summary>
		internal void SnapToGrid (ref Rectangle r, BorderDefinition def) {
			int i;

			if (def.TileSize.Top > 0) {
				i = r.Width - this.GetPieceSize(AdornmentPart.TopLeft).Width - this.GetPieceSize(AdornmentPart.TopRight).Width;
				r.Width -= i % def.TileSize.Top;
			}
			if (def.TileSize.Left > 0) {
				i = r.Height - this.GetPieceSize(AdornmentPart.TopLeft).Height - this.GetPieceSize(AdornmentPart.BottomLeft).Height;
				r.Height -= i % def.TileSize.Left;
			}
		}

		/// <summary>
		/// Example: r (0,0,100,50) inset by d (2,3,4,5) gives (2,3,94,42).
		/// </summary>
		internal Rectangle InsetRect (ref Rectangle r, ref Rectangle d) {
			return new Rectangle(r.Left + d.Left, r.Top + d.Top, r.Width - d.Left - d.Width, r.Height - d.Top - d.Height);
		}

		/// <summary>
		/// Null or empty input yields null. With FromLeft, X is r.X + bm, and the width is bo or,
		/// with StretchWidth, extends to bo short of r.Right. Example: r.X 10, r.Right 110, bm 5,
		/// bo 20, stretched: X 15, width 75. Without FromLeft, X is r.Right - bo - bm and the width
		/// is bm. The vertical axis uses bn and bp in the same way.
		/// </summary>
		internal Rectangle[] GetPieceRects (BorderPiece[] aa, Rectangle r) {
			if (aa == null)
				return null;

			int i, l = aa.Length;

			if (l == 0)
				return null;

			Rectangle[] res = new Rectangle[l];
			for (i = 0; i < l; i ++) {
				if ((aa[i].bq & PieceFlags.FromLeft) != 0) {
					res[i].X = aa[i].bm + r.X;
					if ((aa[i].bq & PieceFlags.StretchWidth) != 0)
						res[i].Width = r.Right - aa[i].bo - res[i].X;
					else
						res[i].Width = aa[i].bo;
				}
				else {
					res[i].X = r.Right - aa[i].bo - aa[i].bm;
					res[i].Width = aa[i].bm;
				}

				if ((aa[i].bq & PieceFlags.FromTop) != 0) {
					res[i].Y = aa[i].bn + r.Y;
					if ((aa[i].bq & PieceFlags.StretchHeight) != 0)
						res[i].Height = r.Bottom - aa[i].bp - res[i].Y;
					else
						res[i].Height = aa[i].bp;
				}
				else {
					res[i].Y = r.Bottom - aa[i].bp - aa[i].bn;
					res[i].Height = aa[i].bn;
				}
			}
			return res;
		}

		/// <summary>
		/// Only the red, green and blue diagonal entries change; the rest stays at the identity
		/// ColorMatrix. White mask pixels therefore take on c: (255,128,0) gives scales 1, about
		/// 0.5 and 0. Tile wrapping avoids edge artifacts when a stretched source is sampled.
		/// </summary>
		internal static ImageAttributes CreateAttributes (Color c) {
			ImageAttributes ia = new ImageAttributes ();
			ColorMatrix cm = new ColorMatrix ();

			cm.Matrix00 = (float) c.R / 255.0f;
			cm.Matrix11 = (float) c.G / 255.0f;
			cm.Matrix22 = (float) c.B / 255.0f;

			ia.SetWrapMode (WrapMode.Tile);
			ia.SetColorMatrix (cm, ColorMatrixFlag.Default, ColorAdjustType.Bitmap);

			return ia;
		}

		/// <summary>
		/// The color comes from the external color for NoSideImages, else from the ambient element
		/// color, else from BaseColor. The cached attributes are rebuilt only when that color
		/// changes or no cache exists.
		/// </summary>
		internal void UpdateColor (BorderDefinition def, ref AdornmentInfo ai) {
			Color c;

			if ((def.Options & BorderFlags.NoSideImages) != 0)
				c = ai.clrExternal;
			else if (this.FrameAmbient != null) {
				c = this.FrameAmbient.GetElementColor((ElementColor)3, this.BaseColor);
			}
			else
				c = this.BaseColor;
			if (c != this.FillColor && this.ColorAttributes != null) {
				this.ColorAttributes.Dispose ();
				this.ColorAttributes = null;
			}
			if (this.ColorAttributes == null) {
				this.FillColor = c;
				this.ColorAttributes = CreateAttributes (c);
			}
		}

		/// <summary>
		/// Only a nonzero Padding.Width triggers the inset; padding whose right amount is 0 is not
		/// applied. The return value tells callers whether r changed after snapping.
		/// </summary>
		public virtual bool ApplyInset (ref Rectangle r, bool b, BorderDefinition def) {
			if (b)
				this.SnapToGrid (ref r, def);

			if (def.Padding.Width != 0) {
				r = this.InsetRect (ref r, ref def.Padding);
				return true;
			}
			else
				return false;
		}

		/// <summary>
		/// The setter drops the cached attributes so the next UpdateColor rebuilds them. It also
		/// forwards the color to a default adornment when one is set.
		/// </summary>
		public virtual Color Color {
			get {
				if (this.FrameAmbient != null)
					return this.FrameAmbient.GetElementColor((ElementColor)3, this.BaseColor);
				return this.BaseColor;
			}

			set {
				this.BaseColor = value;
				if (this.ColorAttributes != null)
					this.ColorAttributes.Dispose ();
				if (this.Adornment != null)
					this.Adornment.Color = value;
				this.ColorAttributes = null;
			}
		}
	}

	/// <summary>
	/// Shares the source's arrays instead of copying them. A BuiltIn definition also gets a default
	/// border of the stored type.
	/// </summary>
	internal sealed class BitmapBorderPainter : BorderPainter {
		private BorderImages source;
		internal Bitmap[] images;
		internal Size[] imageSizes;
		internal Bitmap[] maskImages;
		internal BorderFlags options;

		public BitmapBorderPainter (BorderImages res) {
			this.source = res;
			this.images = this.source.Images;
			this.imageSizes = this.source.ImageSizes;
			this.maskImages = this.source.MaskImages;
			this.options = this.source.Options;

			if ((options & BorderFlags.BuiltIn) != 0)
				this.SetDefaultBorder (this.source.Type);
		}

		/// <summary>
		/// The part's IndexMask bits select the slot. The mask is stretched over s and tinted
		/// first; the image is then drawn on top at natural size from s's corner. Reversing the two
		/// would hide the image.
		/// </summary>
		public override void PaintBorder (ref PaintInfo g, AdornmentPart n, ref Rectangle r, ref Rectangle s, ref AdornmentState state) {
			int i = (int)(n & AdornmentPart.IndexMask);

			if ((options & BorderFlags.FillBackground) != 0 && (state.fy & StateFlags.SkipBackground) == 0) {
				BorderUtils.gy (ref g, ref s, null, state.fz, null);
			}

			Graphics gp = g.gx.Graphics;

			if (this.maskImages != null) {
				Bitmap bmp = this.maskImages[i];
				if (bmp != null)
					gp.DrawImage(bmp, s, 0, 0, this.imageSizes[i].Width, this.imageSizes[i].Height, GraphicsUnit.Pixel, this.ColorAttributes);
			}
			Bitmap img = images[i];
			if (img != null)
				gp.DrawImage(images[i], s.X, s.Y);
		}

		/// <summary>
		/// With l == 0, the piece is drawn once, stretched over s. Otherwise it tiles horizontally
		/// when b is true, else vertically. b1 is set only when TileMask is on, masks exist and l
		/// is nonzero; the mask is then tiled too rather than stretched once. The last partial tile
		/// squeezes the full source into the remainder. Example: width 50, tile 16: tiles at 0, 16,
		/// 32, then 16 pixels into 2.
		/// </summary>
		public override void PaintRepeated (ref PaintInfo g, AdornmentPart n, ref Rectangle r, ref Rectangle s, int l, bool b, ref AdornmentState state) {
			int i = (int)(n & AdornmentPart.IndexMask);

			Bitmap img1 = images[i];
			int w = imageSizes[i].Width, h = imageSizes[i].Height;

			bool b1 = false;

			Graphics gp = g.gx.Graphics;
			Bitmap bmp = null;

			if (this.maskImages != null) {
				bmp = this.maskImages[i];
				if ((options & BorderFlags.TileMask) == 0 || l == 0) {
					if (bmp != null)
						gp.DrawImage(bmp, s, 0, 0, w, h, GraphicsUnit.Pixel, this.ColorAttributes);
					else
						b1 = false;
				}
				else
					b1 = true;
			}

			if (l == 0) {
				if (img1 != null)
					gp.DrawImage(img1, s);
				return;
			}

			int x, y;
			int xmax;

			x = s.Left;
			y = s.Top;
			if (b) {
				xmax = s.Right - w;
				if (b1) {
					Image im = this.maskImages[i];
					while (x <= xmax) {
						Rectangle r2 = new Rectangle(x, y, w, h);
						gp.DrawImage(im, r2, 0, 0, w, h, GraphicsUnit.Pixel, this.ColorAttributes);
						x += w;
					}
					if (x < s.Right) {
						Rectangle r2 = new Rectangle(x, y, s.Right - x, h);
						gp.DrawImage(im, r2, 0, 0, w, h, GraphicsUnit.Pixel, this.ColorAttributes);
					}
					// Resets x so the image tiles restart at the left edge after the mask pass.
					x = s.Left;
				}
				if (img1 != null) {
					while (x <= xmax) {
						gp.DrawImage(img1, x, y);
						x += w;
					}
					if (x < s.Right) {
						Rectangle r2 = new Rectangle(x, y, s.Right - x, h);
						gp.DrawImage(img1, r2, 0, 0, w, h, GraphicsUnit.Pixel);
					}
				}
			}
			else {
				int ymax = s.Bottom - h;
				if (b1) {
					Image im = this.maskImages[i];
					while (y <= ymax) {
						Rectangle r2 = new Rectangle(x, y, w, h);
						gp.DrawImage(im, r2, 0, 0, w, h, GraphicsUnit.Pixel, this.ColorAttributes);
						y += h;
					}
					if (y < s.Bottom) {
						Rectangle r2 = new Rectangle(x, y, w, s.Bottom - y);
						gp.DrawImage(im, r2, 0, 0, w, h, GraphicsUnit.Pixel, this.ColorAttributes);
					}
					y = s.Top;
				}
				if (img1 != null) {
					while (y <= ymax) {
						gp.DrawImage(img1, x, y);
						y += h;
					}
					if (y < s.Bottom) {
						Rectangle r2 = new Rectangle(x, y, w, s.Bottom - y);
						gp.DrawImage(img1, r2, 0, 0, w, h, GraphicsUnit.Pixel);
					}
				}
			}
		}

		/// <summary>
		/// The four corner masks are tinted with the external color. The left and top corners are
		/// placed at coordinate 0, not at r.Left or r.Top, so r is expected to start at the origin.
		/// The attributes are built per call and disposed at the end.
		/// </summary>
		public override void PaintCorners(ref PaintInfo g, ref Rectangle r) {
			ImageAttributes ia = BorderPainter.CreateAttributes(g.adornmentInfo.clrExternal);
			Bitmap im;
			Rectangle r2;

			Graphics gp = g.gx.Graphics;

			im = source.CornerImages[0];
			r2 = new Rectangle(0, 0, im.Width, im.Height);
			gp.DrawImage(im, r2, 0, 0, im.Width, im.Height, GraphicsUnit.Pixel, ia);

			im = source.CornerImages[1];
			r2 = new Rectangle(r.Right - im.Width, 0, im.Width, im.Height);
			gp.DrawImage(im, r2, 0, 0, im.Width, im.Height, GraphicsUnit.Pixel, ia);

			im = source.CornerImages[2];
			r2 = new Rectangle(0, r.Bottom - im.Height, im.Width, im.Height);
			gp.DrawImage(im, r2, 0, 0, im.Width, im.Height, GraphicsUnit.Pixel, ia);

			im = source.CornerImages[3];
			r2 = new Rectangle(r.Right - im.Width, r.Bottom - im.Height, im.Width, im.Height);
			gp.DrawImage(im, r2, 0, 0, im.Width, im.Height, GraphicsUnit.Pixel, ia);

			ia.Dispose ();
		}

		/// <summary>
		/// Without padding, r shrinks by the Top and Bottom heights and the Left and Right widths
		/// from GetPieceSize. It always returns true.
		/// </summary>
		public override bool ApplyInset (ref Rectangle r, bool b, BorderDefinition def) {
			if (!base.ApplyInset(ref r, b, def)) {
				Size tl = this.GetPieceSize(AdornmentPart.Top);
				Size tr = this.GetPieceSize(AdornmentPart.Bottom);
				Size bl = this.GetPieceSize(AdornmentPart.Left);
				Size br = this.GetPieceSize(AdornmentPart.Right);
				r.Y += tl.Height;
				r.Height -= tl.Height + tr.Height;
				r.X += bl.Width;
				r.Width -= bl.Width + br.Width;
			}
			return true;
		}

		/// <summary>
		/// A part with a nonzero index maps straight to its slot's size. Index-0 parts combine two
		/// slots by taking the larger width and height. Example: Top uses slots 1 (10x8) and 3
		/// (12x6), giving 12x8. Any other part gives 0 by 0.
		/// </summary>
		public override Size GetPieceSize (AdornmentPart n) {
			int i = (int)(n & AdornmentPart.IndexMask);
			if (i != 0)
				return this.imageSizes[i];
			int j, k;
			switch (n) {
				case AdornmentPart.Top:
					j = 1;
					k = 3;
					break;
				case AdornmentPart.Middle:
					j = 4;
					k = 5;
					break;
				case AdornmentPart.Bottom:
					j = 6;
					k = 8;
					break;
				case AdornmentPart.Left:
					j = 1;
					k = 6;
					break;
				case AdornmentPart.Right:
					j = 3;
					k = 8;
					break;
				default:
					return new Size(0, 0);
			}
			Size s1 = this.imageSizes[j];
			Size s2 = this.imageSizes[k];
			return new Size(Math.Max(s1.Width, s2.Width), Math.Max(s1.Height, s2.Height));
		}
	}

	/// <summary>
	/// Each slot consumes five integers from the config: the element kind, then its rectangle.
	/// </summary>
	internal sealed class AdornmentSlot {
		internal Rectangle Rect;
		internal AdornmentElement ElementKind;

		public AdornmentSlot (ResourceExtractor resExtractor) {
			this.ElementKind = (AdornmentElement) resExtractor.GetInteger ();
			this.Rect = BorderDefinition.ReadRect (resExtractor);
		}

		/// <summary>
		/// Passes no graphics and an empty rectangle.
		/// </summary>
		public void DrawDefault (IAdornmentHost h) {
			Rectangle r = new Rectangle(0, 0, 0, 0);
			h.DrawElement (null, this.ElementKind, ref r);
		}

		/// <summary>
		/// The offsets are added to r. A negative Width or Height shrinks r by that amount, while a
		/// non-negative one replaces it. Example: r width 200 with Rect.Width -30 gives 170; with
		/// Rect.Width 40 it gives 40.
		/// </summary>
		public void Draw (IAdornmentHost h, IGraphicsEx gx, ref Rectangle r) {
			Rectangle ri = r;
			ri.X += this.Rect.X;
			ri.Y += this.Rect.Y;
			if (this.Rect.Width < 0)
				ri.Width += this.Rect.Width;
			else
				ri.Width = this.Rect.Width;
			if (this.Rect.Height < 0)
				ri.Height += this.Rect.Height;
			else
				ri.Height = this.Rect.Height;
			h.DrawElement (gx, this.ElementKind, ref ri);
		}
	}
}

namespace SysaVo.ChartFX.Borders.Design
{
	[AttributeUsage(AttributeTargets.Property)]
	public class EldevexDescriptionAttribute : EldevexDescriptionBaseAttribute
	{
		/// <summary>
		/// Static, so every instance shares one dictionary. A set through any instance replaces it
		/// for all; it starts as null.
		/// </summary>
		private static StringDictionary sdDictionary = null;
		
		public EldevexDescriptionAttribute(string name)
			: base (name)
		{
		}

		public override StringDictionary Dictionary
		{
			get { return sdDictionary; }
			set { sdDictionary = value; }
		}
	}

	/// <summary>
	/// Converts an object to an <see cref="InstanceDescriptor"/> that recreates it through its parameterless constructor.
	/// </summary>
	public sealed class InstanceDescriptorConverter : TypeConverter {

		/// <summary>
		///	Returns a value indicating whether this converter can convert an object to the specified destination type using the context.
		/// </summary>
		/// <param name="context">A formatter context. This object can be used to get more information about the environment where the converter is being invoked.</param>
		/// <param name="destinationType">A <see cref="System.Type"/> that represents the type you want to convert to.</param>
		/// <returns>true if this converter can convert to the specified type; otherwise, false.</returns>
		/// <remarks>
		/// Generally, you should use the <see cref="CanConvertTo(Type)"/> method to check whether this converter will convert to your data
		/// type.
		/// </remarks>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			if (destinationType == typeof(InstanceDescriptor))
				return true;
			return base.CanConvertTo (context, destinationType);
		}

		/// <summary>
		/// Converts the given object to another type. The most common types to convert are to and from a string object.
		/// The default implementation will make a call to ToString on the object if the object is valid and if the destination type is string.
		/// If this cannot convert to the destination type, this will throw a NotSupportedException.
		/// </summary>
		/// <param name="context">A formatter context. This object can be used to get more information about the environment where the converter is being invoked.</param>
		/// <param name="culture">The culture to which to convert.</param>
		/// <param name="value">The object to convert to a string.</param>
		/// <param name="destinationType">The type to convert the object to.</param>
		/// <returns>The converted object. The return value will be the same object as value if no conversion was performed.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// The descriptor names the parameterless constructor and is marked incomplete (false),
			// so a serializer must also write the object's properties after constructing it.
			if (destinationType == typeof(InstanceDescriptor))
			{
				Type type = value.GetType();
				ConstructorInfo info = type.GetConstructor(new Type[0]);
				return new InstanceDescriptor(info, new object[0], false);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
