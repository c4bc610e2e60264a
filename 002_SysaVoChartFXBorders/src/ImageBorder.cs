/*
 * Draws a bitmap-based frame around a chart or panel rectangle, plus matching internal dividers
 * and an optional inner "looking glass" frame. An ImageBorder gets its BorderDefinition either
 * from stock embedded resources selected by ImageBorderType (built once per type and kept in a
 * static cache when caching is on) or from a .resources, .bmp or .txt file, and gets a
 * BorderPainter built from that definition. The host first calls RecalcLayout to shrink rectangles
 * by the border's insets, then Draw, which routes to the frame, divider or looking-glass painters.
 * Cached definitions are shared across instances, so drawing with a stock type holds that type's
 * mutex.
 */
namespace SysaVo.ChartFX.Borders
{
#region Usings
using System;
using System.IO;
using        System.Drawing;
using System.Drawing.Imaging;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Reflection;
using Microsoft.Win32;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Borders.Design;
using System.Threading;
using System.Globalization;
#endregion
	/// <summary>
	/// The converter lets designers rebuild the border from its Type through the one-argument
	/// constructor.
	/// </summary>
	[TypeConverter(typeof(ImageBorder.ImageBorderConverter))]
    public sealed class ImageBorder : MarshalByRefObject, IAdornment, IDisposable, IPersistable, IBorderAdornment
	{
		#region Constructors
		
        public ImageBorder () : this( ImageBorderType.Emboss )
		{
		}
		
		/// <summary>
		/// Persists the type and the base color, each with a default value. The color is read into
		/// painter.BaseColor before LoadType runs, and LoadType carries BaseColor over to the new
		/// painter, so a loaded color survives the reload.
		/// </summary>
		void IPersistable.Serialize ( bool bStoring, IPersistBase ib )
		{
			this.borderType = (ImageBorderType) ib.Serialize ( "Type", (Enum)this.borderType, (Enum)ImageBorderType.Emboss );
			ib.Serialize ( "Color", ref this.painter.BaseColor, Color.Empty );

			if ( ! bStoring )
				this.LoadType ( this.borderType, true );
		}

	    public ImageBorder ( ImageBorderType type ) : this ( type, Color.Empty )
	    {
        }

	    /// <summary>
	    /// LoadType creates the painter, so the color can only be assigned after it.
	    /// </summary>
	    public ImageBorder ( ImageBorderType type, Color color )
	    {
            this.LoadType ( type, false );
		    this.painter.Color = color;
	    }

        /// <summary>
        /// Builds an instance-owned definition from a file, chosen by its lower-cased extension;
        /// any other extension leaves source null and ends in an exception.
        /// </summary>
        public ImageBorder ( string fileName )
	    {
            // -1 marks a non-stock border, so Draw takes no cache mutex for it.
            this.typeIndex = -1;

            BorderDefinition source = null;
            string sExtension = Path.GetExtension ( fileName ).ToLower(CultureInfo.CurrentCulture);

            // The definition belongs to this instance alone, so Dispose releases it.
            this.sharedDefinition = false;

            if ( sExtension == ".resources" )
            {
                StockResourceExtractor extractor = new StockResourceExtractor ( null, fileName );
                // A .resources file is read through the stock extractor, using the default border
                // image name inside it.
                source = new BorderImages ( extractor, null, extractor, ImageBorder.DefaultBorderFileName, null, null );
                // Extractors are disposed once BorderImages has been built from them.
                extractor.Dispose ();
            }
            else if ( sExtension == ".bmp" )
            {
                // The extractor is rooted at the bitmap's folder, and the bitmap's own path is
                // passed as the image name.
                FileResourceSource extractor = new FileResourceSource ( fileName );
                source = new BorderImages ( extractor, null, extractor, fileName, null, null );
                extractor.Dispose ();
            }
            else if ( sExtension == ".txt" )
            {
                string sExt;

                FileResourceSource rd = new FileResourceSource( fileName );

                // The text file's header yields an extension that selects a wrapped extractor for
                // the images, while the text reader itself is passed separately.
                BorderDefinition.ReadHeader ( rd, fileName, out sExt );
                ResourceExtractor extractor = BorderUtils.gw ( rd, sExt );

                source = new BorderImages ( extractor, null, rd, ImageBorder.DefaultBorderFileName, fileName, null );
                rd.Dispose ();
            }

            if ( source != null )
            {
                this.painter = source.BuildPainter ();
                this.definition = source;
            }
            else
                throw new Exception();
	    }

		/// <summary>
		/// The painter is always released, but a cached stock definition is left alone because
		/// other instances still use it.
		/// </summary>
		void IDisposable.Dispose ()
		{
			this.painter.Dispose();

			if ( ! this.sharedDefinition )
                this.definition.Dispose();
		}

        /// <summary>
        /// Switches to a stock border type. Pass dispose=true only when a painter already exists,
        /// because Dispose dereferences it.
        /// </summary>
        private void LoadType ( ImageBorderType type, bool dispose )
		{
			int nBorderType = (int)type;

			BorderDefinition source;
			Color color = Color.Empty;
			IFrameAmbient iFrame = null;

			// Base color and frame ambient are saved before disposal and reapplied to the new
			// painter, so changing Type keeps them.
			if ( this.painter != null )
			{
				color = this.painter.BaseColor;
				iFrame = this.painter.FrameAmbient;
			}

			if ( dispose )
				((IDisposable)this).Dispose();

			this.borderType = type;
			// The enum's integer value indexes the static cache, so every ImageBorderType value
			// must lie between 0 and the number of enum values minus one.
			this.typeIndex = nBorderType;

			if ( ImageBorder.definitionCache[nBorderType] != null )
				source = ImageBorder.definitionCache[nBorderType];
			else
			{
				string sEmbedded = type.ToString( CultureInfo.InvariantCulture );

                // Stock resources are looked up under the "Res." prefix plus the enum name, for
                // example "Res." followed by "Emboss".
                ResourceExtractor extractor = new StockResourceExtractor ( "Res.", sEmbedded );
                ResourceExtractor extractorB = extractor;

                string sExt;

                // The header in border.txt may name an extension; when it does, images come from a
                // wrapped extractor while the header extractor is still passed as the data source.
                BorderDefinition.ReadHeader ( extractor, "border.txt", out sExt );

                if ( sExt != null && sExt.Length != 0 )
                    extractor = BorderUtils.gw ( extractor, sExt );

                source = new BorderImages ( extractor, null, extractorB, ImageBorder.DefaultBorderFileName, null, null );
				
				if ( ImageBorder.cacheBorders )
				{
					// Each cache entry gets its own mutex, which Draw uses to serialize painting
					// with the shared definition.
					ImageBorder.definitionCache[nBorderType] = source;
					ImageBorder.definitionMutexes[nBorderType] = new Mutex ();
				}

				extractorB.Dispose ();

				// Both extractors are disposed, but the second only when it differs from the
				// first, so the same object is never disposed twice.
				if ( (object) extractor != (object) extractorB )
					extractor.Dispose ();
			}

			this.painter = source.BuildPainter();

			this.definition = source;
			// Marked shared even when caching is off, so Dispose never releases a stock
			// definition.
			this.sharedDefinition = true;

			this.painter.BaseColor = color;
			this.painter.FrameAmbient = iFrame;
		}
		#endregion
		#region Properties
		#region Public
		[Browsable(false),EditorBrowsable(EditorBrowsableState.Never)]
		public string AssemblyName
		{
			// Fixed value; the setter ignores input and ShouldSerializeAssemblyName keeps it out
			// of persisted code.
			get { return "ChartFX.Borders"; }
			set {}
		}

		[EldevexDescription("ImageBorder.Color")]
		[NotifyParentProperty(true)]
		public Color Color
		{
            get { return this.painter.Color; }
			set 
			{ 
				// Host is told the adornment is dirty with both flags false, unlike a Type change,
				// which passes true for both.
				this.painter.Color = value;
				
				if ( this.host != null )
					this.host.OnAdornmentDirty ( false, false );
			}
		}
        
	    [DefaultValue(ImageBorderType.Emboss), NotifyParentProperty(true), EldevexDescription("ImageBorder.Type")]
	    public ImageBorderType Type
	    {
		    get { return this.borderType; }
		    set
		    {
                // Skipping an unchanged type avoids rebuilding the painter and a needless host
                // refresh.
                if ( this.borderType == value )
				    return;

                this.LoadType ( value, true );
				
				if ( this.host != null )
					this.host.OnAdornmentDirty ( true, true );
		    }
	    }
		#endregion
		#region Protected
		#endregion
		#region Private
		#endregion
		#endregion
		#region Methods
		#region Public
		#region Color Persistence
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeColor ()
		{
            // Tests BaseColor, not the Color property's painter.Color.
            return this.painter.BaseColor != Color.Empty;
		}
		#endregion

		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeAssemblyName ()
		{
			return false;
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public void ResetColor () {
			this.Color = Color.Empty;
		}

		/// <summary>
		/// Draws the frame alone, without background, onto a plain Graphics. r is a copy, so the
		/// inset result never reaches the caller.
		/// </summary>
		public void Draw ( Graphics g, Rectangle r, Color clrExternal )
		{
			GraphicsEx gex = new GraphicsEx ( g );
		
			AdornmentInfo info;

			info = new AdornmentInfo ();

			// bNoBack stops PaintAdornment from filling the interior background.
			info.bNoBack = true;
			info.clrExternal = clrExternal;

			PaintInfo pi;

			pi = new PaintInfo ();

            pi.adornment = this;
			pi.gx = gex;
            ((IAdornment)this).Draw ( AdornmentItem.Adornment, gex, ref r, ref info, ref pi );
			// Detaches the wrapped Graphics from the GraphicsEx after drawing.
			gex.Graphics = null;
		}

		#region IAdornment
		/// <summary>
		/// Bitmap pieces are drawn with smoothing off, and the caller's smoothing setting is
		/// restored afterwards.
		/// </summary>
		AdornmentFlags IAdornment.Draw ( AdornmentItem item, IGraphicsEx gex, ref Rectangle r, ref AdornmentInfo info, ref PaintInfo pi )
		{
			SmoothFlags sfOrig = gex.Smooth;

			gex.Smooth = SmoothFlags.None;

			Mutex mxMutex = null;

			// Only cached stock borders lock, because only they share a definition across
			// instances.
			if ( ImageBorder.cacheBorders )
				if ( this.typeIndex != (-1) )
				{
					mxMutex = ImageBorder.definitionMutexes[this.typeIndex];
					
					if ( mxMutex != null )
						mxMutex.WaitOne ();
				}
			
			try
			{
				switch ( item )
				{
				case AdornmentItem.Adornment:
					this.PaintAdornment ( ref info, ref pi, ref r, true );
					break;
				case AdornmentItem.InteriorBorder:
					this.PaintInternalBorder ( ref pi, ref r, (InternalBorder)info.nParam, ref info );
					break;
				case AdornmentItem.LookingGlass:
					if ( ( this.definition.Options & BorderFlags.LookingGlass ) != 0 )
						this.PaintLookingGlass ( ref pi, ref r, ref info );
					break;
				}
			}
			finally
			{
				// The finally releases the mutex even if painting throws.
				if ( mxMutex != null )
					mxMutex.ReleaseMutex ();
			}

			gex.Smooth = sfOrig;

			return AdornmentFlags.DrawAdornment;
		}

		/// <summary>
		/// Shrinks rectangles for the chosen item without painting, using the same amounts the
		/// matching paint method later consumes.
		/// </summary>
		void IAdornment.RecalcLayout ( AdornmentItem item, ref Rectangle externalRect, ref Rectangle r, int param )
		{			
			switch ( item )
			{
			case AdornmentItem.Adornment:
				// With a host set, each definition element draws its default state here.
				if ( this.host != null )
					if ( this.definition.Elements != null )
						foreach ( AdornmentSlot slot in this.definition.Elements )
							slot.DrawDefault ( this.host );

                // Resizable borders apply the inset only when param is non-zero; others set r to
                // externalRect inset by OuterInset and apply the inset only when param is zero.
                if ( ( this.definition.Options & BorderFlags.AdornmentResizable ) != 0 )
				{
					if ( param != 0 )
                        this.painter.ApplyInset ( ref externalRect, true, this.definition );
				}
				else
				{
				    r = this.painter.InsetRect ( ref externalRect, ref this.definition.OuterInset );
                    			
					if ( param == 0 )
						this.painter.ApplyInset ( ref externalRect, true, this.definition );
				}
				break;
    		case AdornmentItem.InteriorBorder:

				// param carries the InternalBorder code for dividers.
				this.RecalcInternalBorder ( ref externalRect, ref r, (InternalBorder)param );
				break;

			case AdornmentItem.LookingGlass:
				if ( ( this.definition.Options & BorderFlags.LookingGlass ) != 0 )
                    this.RecalcLookingGlass( ref externalRect );
				break;
			}
		}


		void IAdornment.GetInternalOffset ( IAdornment adornment, InternalBorder type, out int position, out int length )
		{
			// Bit 512 marks vertical dividers; codes 513 and 515 are vertical, 256 and 258
			// horizontal.
			if  ( ( (int)type & 512 ) != 0 ) // the border is vertical
			{
                position = this.definition.Spacing.Top;
                length   = this.definition.Spacing.Height;
			}
			else
			{
                position = this.definition.Spacing.Left;
                length   = this.definition.Spacing.Width;
			}
		}

		AdornmentFlags IAdornment.Flags
		{
		    get
		    {
		        // MoveThis is always set; the other flags mirror the definition's options.
		        AdornmentFlags af = AdornmentFlags.MoveThis;

                if ((this.definition.Options & BorderFlags.DrawBefore) != 0)
                    af |= AdornmentFlags.DrawBefore;

                if ((this.definition.Options & BorderFlags.AdornmentResizable) == 0)
                    af |= AdornmentFlags.Native;

                if ((this.definition.Options & BorderFlags.OutsideBorder) != 0)
                    af |= AdornmentFlags.DrawsLookingGlass;

		        return af;
		    }
		}

		IAdornmentHost IAdornment.Host
		{
			get { return this.host; }
			// value must not be null, since its FrameAmbient is copied into the painter straight
			// away.
			set 
			{ 
				this.host = value;
                this.painter.FrameAmbient = value.FrameAmbient;
			}
		}
		#endregion
		#endregion

		#region Private
		#region Methods
        /// <summary>
        /// Paints the top row, both sides, then the bottom row. State carries the part types, the
        /// source row offset (fp) and target baseline (fo) between calls.
        /// </summary>
        private void PaintFrame ( ref PaintInfo pi, ref Rectangle rect, ref AdornmentState state )
        {
            int nTop, nBottom;

            this.painter.SnapToGrid ( ref rect, this.definition );
			
			this.PaintEdge ( ref pi, ref rect, ref state, state.fq, state.fr, state.fs, out nTop, out nBottom );

			// state.ge keeps the taller top corner height, which the bottom row's target Y is
			// clamped against.
			state.ge = System.Math.Max ( nTop, nBottom );


			Rectangle r;

			r = new Rectangle ();

			r.X = rect.Left;
			r.Y = rect.Top + nTop;

			// Left side runs from below the top-left corner to above the bottom-left corner; for
			// example height 60 with corners 8 and 6 gives 46.
			r.Height = rect.Height - ( nTop + this.painter.GetPieceSize ( state.ft ).Height );

			int nLeftAdd = this.PaintSide ( ref pi, ref r, nTop, state.fw, ref state );


			// The right side starts at rect.Right and is shifted left by its piece width inside
			// PaintSide.
			r.X = rect.Right;
			r.Y = rect.Top + nBottom;
			r.Height = rect.Height - ( nBottom + this.painter.GetPieceSize ( state.fv ).Height );

			this.PaintSide ( ref pi, ref r, nTop, state.fx, ref state );

			// The bottom row's source lies below the top row and side strip, so fp becomes the top
			// height plus the left side piece height.
			nTop += nLeftAdd;

			state.fp = nTop;
			// Bottom parts have the Bottom bit, so PaintEdge bottom-aligns them to this Y.
			state.fo = rect.Bottom;

			this.PaintEdge ( ref pi, ref rect, ref state, state.ft, state.fu, state.fv, out nTop, out nBottom );

			state.gf = System.Math.Max ( nTop, nBottom );
        }


		/// <summary>
		/// Paints one row: left corner, tiled middle, right corner. Source x advances by the left
		/// corner width for each piece.
		/// </summary>
		private void PaintEdge ( ref PaintInfo pi, ref Rectangle rect, ref AdornmentState state, AdornmentPart typeTL, AdornmentPart typeML, AdornmentPart typeBL, out int nTop, out int nBottom )
		{
			Size sizeCornerTL = this.painter.GetPieceSize ( typeTL );					// TL
			Size sizeCornerMT = this.painter.GetPieceSize ( typeML );					// M ( TL )
			Size sizeCornerMB = this.painter.GetPieceSize ( typeBL );					// M ( BL )						

			// True for the bottom row; its pieces are bottom-aligned to state.fo and never placed
			// above state.ge.
			bool bTopBorder = ( typeTL & AdornmentPart.Bottom ) != 0;

			// calc top & bottom

			int nCornerWidth = sizeCornerTL.Width;

			int nY = state.fo;

			Rectangle rectSource = new Rectangle ( 0, state.fp, nCornerWidth, sizeCornerTL.Height );
			Rectangle rectTarget = new Rectangle ( rect.Left, nY, nCornerWidth, sizeCornerTL.Height );

			if  ( bTopBorder )
				rectTarget.Y = System.Math.Max ( nY - sizeCornerTL.Height, state.ge );

			this.painter.PaintBorder ( ref pi, typeTL, ref rectSource, ref rectTarget, ref state );


			rectSource.Offset ( nCornerWidth, 0 );
			rectTarget.Offset ( nCornerWidth, 0 );

			// Middle fills the gap between the corners; width 100 with corners 12 and 10 gives 78,
			// starting 12 in, with the right corner at 90.
			rectTarget.Width  = rect.Width - nCornerWidth - sizeCornerMB.Width;
			rectTarget.Height = sizeCornerMT.Height;

			if  ( bTopBorder )
				rectTarget.Y = System.Math.Max ( nY - sizeCornerMT.Height, state.ge );

			// Bottom rows tile with TileSize.Width, top rows with TileSize.Top.
			this.painter.PaintRepeated ( ref pi, typeML, ref rectSource, ref rectTarget, ( bTopBorder ) ? (this.definition.TileSize.Width) : (this.definition.TileSize.Top), true, ref state );


			rectSource.Offset ( nCornerWidth, 0 );
			rectTarget.X      = rectTarget.Right;
			rectTarget.Size   = sizeCornerMB;

			if  ( bTopBorder )
				rectTarget.Y = System.Math.Max ( nY - sizeCornerMB.Height, state.ge );

			this.painter.PaintBorder ( ref pi, typeBL, ref rectSource, ref rectTarget, ref state );
			
			nTop    = sizeCornerTL.Height;
			nBottom = sizeCornerMB.Height;

			// When the background is filled, gc and gd keep the widest left and right corners seen
			// across both rows.
			if ( ( state.fy & StateFlags.FillBackground ) != 0 )
			{
				state.gc = System.Math.Max ( state.gc, nCornerWidth );
				state.gd = System.Math.Max ( state.gd, sizeCornerMB.Width );
			}
		}


		/// <summary>
		/// Tiles a vertical edge piece over rectAbstract and returns the piece height, even when
		/// nothing is painted because the height is zero or less.
		/// </summary>
		private int PaintSide ( ref PaintInfo pi, ref Rectangle rectAbstract, int nTopCornerHeight, AdornmentPart type, ref AdornmentState state )
		{
			Size size = this.painter.GetPieceSize ( type );

			if ( rectAbstract.Height > 0 )
			{
				Rectangle rectSource = new Rectangle ( 0, nTopCornerHeight, size.Width, size.Height );
				Rectangle rectTarget = rectAbstract;

				int nWidth;

				// Left edges tile with TileSize.Left, all others with TileSize.Width.
				if ( type == AdornmentPart.LeftEdge )
					nWidth = this.definition.TileSize.Left;
				else
					nWidth = this.definition.TileSize.Width;

                if ((type & AdornmentPart.Right) != 0)
                    rectTarget.X -= size.Width;

				rectTarget.Width = size.Width;

                this.painter.PaintRepeated(ref pi, type, ref rectSource, ref rectTarget, nWidth, false, ref state);
			}

			return size.Height;
		}
        
		/// <summary>
		/// Paints the full frame into rect and leaves rect inset to the inner area. bDispatch
		/// controls whether definition elements are drawn too.
		/// </summary>
		private void PaintAdornment ( ref AdornmentInfo ai, ref PaintInfo pi, ref Rectangle rect, bool bDispatch )
		{
			SolidBrush sbTmp;
			Rectangle rectCopy = rect;
			Rectangle r, r_out;
			int nWidthDiff, nHeightDiff;

			IGraphicsEx gex = pi.gx;
			
			// background colors
			if ( ( this.definition.Options & BorderFlags.LookingGlass ) != 0 )
			{
				// Looking-glass borders first fill their gradient pieces from the border color to
				// the definition's color element.
				Rectangle[] rs = this.painter.GetPieceRects ( this.definition.GradientPieces, rect );

				if ( rs != null )
				{
    				Color color1 = this.painter.FrameAmbient.GetElementColor ( ElementColor.Border, this.painter.BaseColor );
					Color color2 = this.painter.FrameAmbient.GetElementColor ( this.definition.ColorElement, Color.Empty );

					System.Drawing.Brush brush = new LinearGradientBrush ( rectCopy, color1, color2, this.definition.GradientMode );

					pi.gx.FillRectangles ( brush, rs );

					brush.Dispose ();
				}
			}
	
            this.painter.UpdateColor ( this.definition, ref ai );

			this.painter.SnapToGrid ( ref rect, this.definition );
			// Records how much SnapToGrid shrank the rectangle so the bottom and right bands can
			// cover the lost pixels.
			nWidthDiff	=   rectCopy.Width  - rect.Width;
			nHeightDiff =   rectCopy.Height - rect.Height;

			// Transparent skips all outside-band painting, bevel corners included.
			if ( ai.clrExternal != Color.Transparent )
			{
				sbTmp = new SolidBrush ( ai.clrExternal );

				// InnerInset holds four margins: Top, Left, Height for the bottom band, Width for
				// the right band.
				Rectangle m = this.definition.InnerInset;

				if ( m.Top != 0 )
				{
					r = new Rectangle ( rectCopy.Left, rectCopy.Top, rectCopy.Width, m.Top );

					gex.FillRectangle ( sbTmp, r );
				}

				if ( m.Left != 0 )
				{
					r = new Rectangle ( rectCopy.Left, rectCopy.Top, m.Left, rectCopy.Height );

					gex.FillRectangle ( sbTmp, r );
				}

				if ( m.Height != 0 )
				{
					// Bottom band grows by the snap loss; height 105 snapped to 100 with margin 4
					// gives a band 9 high at the bottom.
					r = new Rectangle ( rectCopy.Left, rectCopy.Bottom - m.Height - nHeightDiff, rectCopy.Width, m.Height + nHeightDiff );

					gex.FillRectangle ( sbTmp, r );
				}

				if ( m.Width != 0 )
				{
					r = new Rectangle ( rectCopy.Right - m.Width - nWidthDiff, rectCopy.Top, m.Width + nWidthDiff, rectCopy.Height );
							
					gex.FillRectangle ( sbTmp, r );
				}


				sbTmp.Dispose ();

				if ( ( this.definition.Options & BorderFlags.KindaBevel ) != 0 )
					this.painter.PaintCorners ( ref pi, ref rectCopy );
			}


			r_out = this.painter.InsetRect ( ref rect, ref this.definition.OuterInset );
			if ( ! ai.bNoBack )
				BorderUtils.gy ( ref pi, ref r_out, ai.adornmentBack, ai.clrBack, null );

			// PaintInternalBorder later cuts divider backgrounds from this rectangle.
			ai.rBack = r_out; // for internal borders

			AdornmentState state;

			state = new AdornmentState ();

			state.fy = 0;
			state.fp = 0;
			state.fo = rect.Top;
			state.fz = ai.clrBack;
			state.ga = ai.clrExternal;
			state.fq = AdornmentPart.TopLeftCorner;
			state.fr = AdornmentPart.TopEdge;
			state.fs = AdornmentPart.TopRightCorner;
			state.ft = AdornmentPart.BottomLeftCorner;
			state.fu = AdornmentPart.BottomEdge;
			state.fv = AdornmentPart.BottomRightCorner;
			state.fw = AdornmentPart.LeftEdge;
			state.fx = AdornmentPart.RightEdge;

			this.PaintFrame ( ref pi, ref rect, ref state );

            // dispatcher on request
            if (bDispatch && ai.host != null && this.definition.Elements != null)
                foreach (AdornmentSlot slot in this.definition.Elements)
                    slot.Draw(ai.host, pi.gx, ref rect);

            // Leaves rect at the inner area for the caller, because rect is passed by reference.
            this.painter.ApplyInset(ref rect, false, this.definition);
		}


		/// <summary>
		/// Draws a divider across rect and shrinks rect past it, consuming ai.rBack so successive
		/// dividers split the remaining background.
		/// </summary>
		private void PaintInternalBorder ( ref PaintInfo pi, ref Rectangle rect, InternalBorder type, ref AdornmentInfo ai )
		{
            int nSideThickness;
            Rectangle rectAlg;


			// Resizable borders build a divider as a strip filled with the external color plus a
			// full adornment painted without element dispatch.
			if ( ( this.definition.Options & BorderFlags.AdornmentResizable ) != 0 )
			{
				if ( ( (int)type & 512 ) != 0 ) // vertical
				{
					nSideThickness = this.definition.CornerRadius;

					rect.Width -= nSideThickness; // overlapping prevention

					int nX;

					// Code 515 puts the strip on the left and moves rect right; for example X 0
					// and width 200 with thickness 10 gives strip 0–10 and rect X 10, width 190.
					if ( (int)type == 515 )
					{
						nX = rect.X;
						rect.X += nSideThickness;
					}
					else
						nX = rect.Right;

					rectAlg = new Rectangle ( nX, rect.Y, nSideThickness, rect.Height );
				}
				else // horizontal
				{
					nSideThickness = this.definition.EdgeSpacing;

					rect.Height -= nSideThickness;// overlapping prevention

					int nY;

					// Code 258 puts the strip on top; other horizontal codes put it below rect.
					if ( (int)type == 258 )
					{
						nY = rect.Y;
						rect.Y += nSideThickness;
                    }
					else
						nY = rect.Bottom;                 

					rectAlg = new Rectangle ( rect.X, nY, rect.Width, nSideThickness );
				}


				BorderUtils.gy ( ref pi, ref rectAlg, null, ai.clrExternal, null );

				this.PaintAdornment ( ref ai, ref pi, ref rect, false );
				
				return;
			}
            
			// An empty source rectangle is passed for every divider piece.
			Rectangle rectAlgParent = new Rectangle ( 0, 0, 0, 0 );
			Rectangle rectBuffer    = ai.rBack;

			AdornmentState state;

			state = new AdornmentState ();

			int nSomeDimension;

			if  ( ( (int) type & 512 ) != 0 )
			{
				if  ( (int)type == 513 )
				{
					// Without OutsideBorder the buffer extends by the image and size rectangles'
					// left amounts; with it, only to rect's right edge.
					if ((this.definition.Options & BorderFlags.OutsideBorder) == 0)
					{
						rectBuffer.Width = rectBuffer.Left - rect.Left + rect.Width;
						rectBuffer.Width += this.definition.ImageRect.Left;

						nSomeDimension = rectBuffer.Width + this.definition.SizeRect.Left;
					}
					else
					{
						rectBuffer.Width = rect.Left - rectBuffer.Left + rect.Width;
						nSomeDimension = rectBuffer.Width;
					}

					// ai.rBack moves and shrinks by the consumed amount, so the next divider
					// starts from what is left.
					ai.rBack.X += nSomeDimension;
				}
				else
				{
					rectBuffer.Width = rectBuffer.Right - rect.Right + rect.Width - this.definition.ImageRect.Width;
					rectBuffer.X = ai.rBack.Right - rectBuffer.Width;

					nSomeDimension = rectBuffer.Width + this.definition.SizeRect.Width;
				}

				ai.rBack.Width -= nSomeDimension;
			}
			else
			{
				if  ( (int)type == 256 )
				{
					if ((this.definition.Options & BorderFlags.OutsideBorder) == 0)
					{
						rectBuffer.Height = rectBuffer.Top - rect.Top + rect.Height;
						rectBuffer.Height += this.definition.ImageRect.Top;

						nSomeDimension = rectBuffer.Height + this.definition.SizeRect.Top;
					}
					else
					{
						rectBuffer.Height = rect.Top - rectBuffer.Top + rect.Height;
						nSomeDimension = rectBuffer.Height;
					}

					ai.rBack.Y += nSomeDimension;
				}
				else
				{
					rectBuffer.Height = rectBuffer.Bottom - rect.Bottom + rect.Height - this.definition.ImageRect.Height;
					rectBuffer.Y = ai.rBack.Bottom - rectBuffer.Height;

					nSomeDimension = rectBuffer.Height + this.definition.SizeRect.Height;
				}

				ai.rBack.Height -= nSomeDimension;
			}


			if ( ! ai.bNoBack )
                BorderUtils.gy ( ref pi, ref rectBuffer, ai.adornmentBack, ai.clrBack, ai.host );


			rectBuffer = rect;

			Size sizeCast, sizeCastSub;
          
            // Vertical divider: start cap, tiled middle, end cap, stretched beyond rect by
            // Spacing.Top above and Spacing.Height below.
            if (((int)type & 512) != 0)
            {
                if (!ai.bNoAdornment)
                {
                    sizeCast = this.painter.GetPieceSize(AdornmentPart.VerticalDividerStart);
                    sizeCastSub = this.painter.GetPieceSize(AdornmentPart.VerticalDividerEnd);

                    if ((int)type == 513)
                    {
                        rectBuffer.X = rectBuffer.Right - this.definition.CornerRadius;
                        // state.gb is false for codes 513 and 256 and true for the other dividers.
                        state.gb = false;
                    }
                    else
                    {
                        rectBuffer.X += this.definition.Spacing.Left;
                        state.gb = true;
                    }

                    rectBuffer.Y -= this.definition.Spacing.Top;
                    rectBuffer.Size = sizeCast;

                    this.painter.PaintBorder(ref pi, AdornmentPart.VerticalDividerStart, ref rectAlgParent, ref rectBuffer, ref state);

                    rectBuffer.Y += sizeCast.Height;
                    // Middle length is the stretched span minus both caps; height 100, Spacing 3
                    // and 2, caps 5 and 4 give 96.
                    rectBuffer.Height = rect.Height + this.definition.Spacing.Top + this.definition.Spacing.Height - (sizeCast.Height + sizeCastSub.Height);
                    rectBuffer.Width = this.painter.GetPieceSize(AdornmentPart.VerticalDivider).Width;

                    this.painter.PaintRepeated(ref pi, AdornmentPart.VerticalDivider, ref rectAlgParent, ref rectBuffer, this.definition.TileSize.Left, false, ref state);

                    rectBuffer.Y = rect.Bottom - sizeCastSub.Height + this.definition.Spacing.Height;
                    rectBuffer.Size = sizeCastSub;

                    this.painter.PaintBorder(ref pi, AdornmentPart.VerticalDividerEnd, ref rectAlgParent, ref rectBuffer, ref state);
                }

                // rect shrinks by Spacing.Width, the same amount RecalcInternalBorder subtracts
                // for a non-resizable vertical divider.
                nSomeDimension = this.definition.Spacing.Width;

                if ((int)type == 515)
                    rect.X += nSomeDimension;

                rect.Width -= nSomeDimension;
            }
            else
            {
                if (!ai.bNoAdornment)
                {
                    sizeCast = this.painter.GetPieceSize(AdornmentPart.HorizontalDividerStart);
                    sizeCastSub = this.painter.GetPieceSize(AdornmentPart.HorizontalDividerEnd);

                    if ((int)type == 256)
                    {
                        rectBuffer.Y = rectBuffer.Bottom - this.definition.EdgeSpacing;
                        state.gb = false;
                    }
                    else
                    {
                        rectBuffer.Y += this.definition.Offsets.Top;
                        state.gb = true;
                    }

                    rectBuffer.X -= this.definition.Offsets.Left;
                    rectBuffer.Size = sizeCast;

                    this.painter.PaintBorder(ref pi, AdornmentPart.HorizontalDividerStart, ref rectAlgParent, ref rectBuffer, ref state);

                    rectBuffer.X += sizeCast.Width;
                    // Horizontal middle spans rect width plus both Offsets extensions minus both
                    // caps.
                    rectBuffer.Width = rect.Width + this.definition.Offsets.Left + this.definition.Offsets.Width - (sizeCast.Width + sizeCastSub.Width);
                    rectBuffer.Height = this.painter.GetPieceSize(AdornmentPart.HorizontalDivider).Height;

                    this.painter.PaintRepeated(ref pi, AdornmentPart.HorizontalDivider, ref rectAlgParent, ref rectBuffer, this.definition.TileSize.Left, true, ref state);

                    rectBuffer.X = rect.Right - sizeCastSub.Width + this.definition.Offsets.Width;
                    rectBuffer.Size = sizeCastSub;

                    this.painter.PaintBorder(ref pi, AdornmentPart.HorizontalDividerEnd, ref rectAlgParent, ref rectBuffer, ref state);
                }

                // rect shrinks by Offsets.Height, matching RecalcInternalBorder for non-resizable
                // horizontal dividers.
                nSomeDimension = this.definition.Offsets.Height;

                if ((int)type == 258)
                    rect.Y += nSomeDimension;

                rect.Height -= nSomeDimension;
            }
		}


		/// <summary>
		/// Paints the inner frame and leaves rect at its clip area, delegating entirely to a nested
		/// adornment when the painter has one.
		/// </summary>
		private void PaintLookingGlass(ref PaintInfo pi, ref Rectangle rect, ref AdornmentInfo ai)
		{
			AdornmentPart partLeft, partTop, partRight, partBottom;
            
            IAdornment iaLookGl = this.painter.Adornment;

            if ( iaLookGl != null )
            {
				Color color = ai.clrExternal;

                // External color is swapped for the painter color during the nested draw and
                // restored afterwards.
                ai.clrExternal = this.painter.Color;
                iaLookGl.Draw ( AdornmentItem.Adornment, pi.gx, ref rect, ref ai, ref pi );
                ai.clrExternal = color;
                return;
            }

			this.painter.SnapToGrid ( ref rect, this.definition );

			// By default divider pieces form the glass edges; with ModifiedLookingGlassBehaviour
			// the dedicated glass edge pieces are used.
			if ( ( this.definition.Options & BorderFlags.ModifiedLookingGlassBehaviour ) == 0 )
			{
				partTop = AdornmentPart.HorizontalDivider;
				partLeft = AdornmentPart.VerticalDivider;
				partRight = AdornmentPart.VerticalDivider;
				partBottom = AdornmentPart.HorizontalDivider;
			}
			else //mirror
			{
				partTop = AdornmentPart.GlassTopEdge;
				partLeft = AdornmentPart.GlassLeftEdge;
				partRight = AdornmentPart.GlassRightEdge;
				partBottom = AdornmentPart.GlassBottomEdge;
			}

			AdornmentState state;

			state = new AdornmentState ();

			state.fy = StateFlags.LookingGlass;

			// Background is filled only when it differs from the external color and is not
			// transparent.
			if ( ai.clrBack != ai.clrExternal && ai.clrBack != Color.Transparent )
				state.fy |= StateFlags.FillBackground;

			state.fp = 0;
			state.fo = rect.Top;
			state.fz = ai.clrBack;
			state.ga = ai.clrExternal;
			state.fq = AdornmentPart.GlassTopLeftCorner;
			state.fr = partTop;
			state.fs = AdornmentPart.GlassTopRightCorner;
			state.ft = AdornmentPart.GlassBottomLeftCorner;
			state.fu = partBottom;
			state.fv = AdornmentPart.GlassBottomRightCorner;
			state.fw = partLeft;
			state.fx = partRight;

			if ( ( state.fy & StateFlags.FillBackground ) != 0 )
			{
				Rectangle[] rs = this.painter.GetPieceRects ( this.definition.Pieces, rect );

				if ( rs != null )
				{
					System.Drawing.Brush brush = new SolidBrush ( ai.clrBack );

					pi.gx.FillRectangles ( brush, rs );

					brush.Dispose ();
				}
			}

			this.PaintFrame ( ref pi, ref rect, ref state );
						
			// Shrinks rect by ClipInset after painting, so the caller gets the area inside the
			// glass.
			this.RecalcLookingGlass ( ref rect );
		}
		
		/// <summary>
		/// Mirrors PaintInternalBorder's shrinking: rectNet by the divider thickness, rectDataEx by
		/// the SizeRect amounts, shifting X or Y for codes 515 and 258.
		/// </summary>
		private void RecalcInternalBorder ( ref Rectangle rectNet, ref Rectangle rectDataEx, InternalBorder type )
		{   
            int nSub;
            int nLook = 0;

            // Despite the name, this flag means the border is resizable.
            bool bTopBorder = ( this.definition.Options & BorderFlags.AdornmentResizable ) != 0;
            if  ( bTopBorder )
            {
                this.painter.ApplyInset ( ref rectNet, true, this.definition );
            }

            if  ( ( ( int) type & 512 ) != 0 ) // vertical
            {
                if  ( bTopBorder )
                    nSub = this.definition.CornerRadius;
                else
                    nSub = this.definition.Spacing.Width;

                if  ( ( int) type == 515 )
                {
                    nLook = this.definition.SizeRect.Width;
                    rectNet.X += nSub;
                    rectDataEx.X += nLook;
                }
                else
                    nLook = this.definition.SizeRect.Left;

                rectNet.Width -= nSub;
                rectDataEx.Width -= nLook;
            }
            else
            {
                if  ( bTopBorder )
                    nSub = this.definition.EdgeSpacing;
                else
                    nSub = this.definition.Offsets.Height;

                if ( ( int) type == 258 )
                {
                    nLook = this.definition.SizeRect.Height;
                    rectNet.Y += nSub;
                    rectDataEx.Y += nLook;
                }
                else
                    nLook = this.definition.SizeRect.Top;

                rectNet.Height -= nSub;
                rectDataEx.Height -= nLook;
            }
		}

		private void RecalcLookingGlass ( ref Rectangle rect )
		{
            IAdornment iaLookGl = this.painter.Adornment;

            if ( iaLookGl != null )
            {
                Rectangle rectInner = rect;

                // A nested adornment computes the inset on rect itself; rectInner only takes the
                // unused output.
                iaLookGl.RecalcLayout ( AdornmentItem.Adornment, ref rect, ref rectInner, 0 );
            }
            else
                rect = this.painter.InsetRect ( ref rect, ref this.definition.ClipInset );
		}
        #endregion
		#endregion
    #endregion
    #region Nested Types
    #region ImageBorderConverter
    public class ImageBorderConverter : TypeConverter
	{
		public override bool
		CanConvertTo ( ITypeDescriptorContext context , Type destinationType )
		{
			if ( destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) )
			{
				return true;
			}

			return base.CanConvertTo( context, destinationType );
		}

		public override object
		ConvertTo ( ITypeDescriptorContext context
					,System.Globalization.CultureInfo culture
					,object value
					,Type destinationType )
		{
			if (destinationType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{
				System.ComponentModel.Design.Serialization.InstanceDescriptor instance = null;

				ImageBorder rect = (ImageBorder)value;

				// The descriptor uses only Type; isComplete false tells the designer to also
				// serialize other properties such as Color.
				ConstructorInfo constructorInfo = typeof(ImageBorder).GetConstructor(new Type[]{typeof(ImageBorderType)});
				instance = new InstanceDescriptor(constructorInfo, new object[] { rect.Type }, false);

				return instance;
			}

			return base.ConvertTo (context, culture, value, destinationType);
		}

		public override PropertyDescriptorCollection
		GetProperties( ITypeDescriptorContext context , object value , Attribute[] attributes )
		{
			// Exposes ImageBorder's own properties so it expands in property grids.
			return TypeDescriptor.GetProperties( value , attributes );
		}

		public override bool
		GetPropertiesSupported( ITypeDescriptorContext context )
		{
			return true;
		}
	}
	#endregion
    #endregion
    #region Variables & Resources
    #region Constants
    /// <summary>
    /// The 01 suffix matches the [Name]01 id convention that FileResourceSource.GetNameMask strips
    /// when building a name mask.
    /// </summary>
    internal const string DefaultBorderFileName = "border01.bmp";
    internal const string MaskFileName = "Mask01.bmp";
    internal const string MaskExtFileName = "MaskExt01.bmp";
    #endregion
    #region Fields
    private BorderPainter painter;

    private BorderDefinition definition;
    /// <summary>
    /// True when definition comes from the static cache and must not be disposed by this instance.
    /// </summary>
    private bool sharedDefinition;

    private ImageBorderType borderType;

    private IAdornmentHost host;

    /// <summary>
    /// Cache and mutex index for stock types, -1 for file-based borders.
    /// </summary>
    private int typeIndex;
    #endregion
    #region Static Fields
    /// <summary>
    /// Indexed by ImageBorderType value, filled on first use, shared by all instances.
    /// </summary>
    static private BorderDefinition[] definitionCache;
    static private Mutex[] definitionMutexes;
    static private bool cacheBorders;

    static ImageBorder()
		{
            // Caching defaults to on; a non-zero or zero Int32 CacheBorders value in the
            // local-machine registry key overrides it, and any exception while reading leaves the
            // default.
            cacheBorders = true;
            Microsoft.Win32.RegistryKey subkey;
			object oTmp;

			try
			{
                subkey = Registry.LocalMachine.OpenSubKey ( "Software\\SysaVo, Inc.\\ChartFX for .NET\\6.0\\Server" );
				if ( subkey != null )
				{
					try
					{
						oTmp = subkey.GetValue ( "CacheBorders" );
						if ( oTmp != null && oTmp is System.Int32 )
                            cacheBorders = (int)oTmp != 0;
					}
					catch {}
				}
				subkey.Close ();
			}
			catch {}

			int l = System.Enum.GetValues ( typeof ( ImageBorderType ) ).Length;

			// Both arrays get one slot per ImageBorderType value.
			definitionCache = new BorderDefinition[l];
			definitionMutexes = new Mutex[l];
		}
	#endregion
    #endregion
	}
}
