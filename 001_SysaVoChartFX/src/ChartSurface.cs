/*
 * Provides the drawing surface of a chart control: it paints the chart and turns mouse input into
 * hit tests, events, drags, zooms, context menus and hover tips. The mouse handlers resolve a
 * point with HitTestPoint, which redraws the chart into a 1x1 probe bitmap at that point. The
 * result is stored in HitObject and HitExtra from mouse down until mouse up. When a hit object
 * accepts tracking it becomes TrackObject, which receives every move until the left button is
 * released. Feedback during a drag is drawn with reversible XOR lines, so each drawing must be
 * matched by a second one at the same place to erase it.
 */
using System ;
using System.Drawing ;
using System.Windows.Forms ;
using System.Security ;
using System.Security.Permissions ;
using System.Text ;
using SysaVo.ChartFX ;
using System.Runtime.InteropServices ;
using SysaVo.ChartFX.Base ;
using SysaVo.ChartFX.Extensions ;
using SysaVo.ChartFX.UI;

namespace SysaVo.ChartFX
{
	internal sealed partial class ChartSurface : 
		Control,
		IHoverTip,
		ILayoutCalculator,
		IUIObjectTrack,
		IUIObject,
		IHitTest
	{

		#region Internal fields
		/// <summary>
		/// HitKind is reset by every HitTestPoint call and is set to Userside when a button-style
		/// gallery is hit inside the chart; the IUIObject GetColor and HitType members read it.
		/// </summary>
		internal Chart           Owner;
		internal ChartDisplayInfo Plot;
		internal Rectangle       DisplayBounds;
		internal HitType         HitKind;
		/// <summary>
		/// HitObject and HitExtra are set on mouse down and cleared at the end of mouse up, so
		/// OnMouseUp reports the object pressed, not the one under the release point.
		/// </summary>
		internal IUIObject       HitObject;
		/// <summary>
		/// TrackObject is non-null only while a drag is in progress; tips, mouse down and the hover
		/// cursor all check it to stay inactive during a drag.
		/// </summary>
		internal IUIObjectTrack  TrackObject;
		internal object          HitExtra;
        #endregion

		#region private fields
		/// <summary>
		/// Only its right and bottom are written here, from MouseTracking; DrawTrackFeedback and
		/// EndMouseTrack read it as the current drag rectangle.
		/// </summary>
		private RECT             trackRect;
		private bool             isTracking    = false;
        /// <summary>
        /// Set on each move that an extension consumes, so TryGetTip suppresses the tip for that
        /// position.
        /// </summary>
        private bool             mouseHandledByExtension    = false;
		internal ToolTipManager  Tips;
		private ZoomOverlay      zoomOverlay    = null;
		#endregion
		
		[DllImport("user32")]
		private static extern int ScrollWindowEx(
			IntPtr hWnd, 
			int dx, 
			int dy, 
			ref ScrollRect rcScroll, 
			ref ScrollRect rcClip, 
			IntPtr hrgnUpdate,
			out ScrollRect rcInvalidate, 
			int flags) ;

		/// <summary>
		/// Selectable is turned off so the surface never takes focus itself; OnMouseDown focuses
		/// the owning chart instead.
		/// </summary>
		public ChartSurface(Chart chart)
		{
			Owner        = chart ;
			Plot         = Owner.m_rDisplay ;
			Tips         = new ToolTipManager(this) ;
			Tips.TipHelper.AutoPopDelay = 30000 ;
            mouseHandledByExtension = false;
			SetStyle(ControlStyles.DoubleBuffer|ControlStyles.AllPaintingInWmPaint|ControlStyles.StandardDoubleClick|ControlStyles.StandardClick|ControlStyles.ResizeRedraw|ControlStyles.UserPaint, true) ;
			SetStyle(ControlStyles.Selectable, false) ;
        }
        #region IDispose
        protected override void Dispose( bool disposing )
        {
            // Tips is released only on explicit disposal; during finalization only the base class
            // runs.
            if( disposing )
            {
                Tips.Dispose();
            }
            base.Dispose( disposing );
        }
        #endregion

		#region IHoverTip
		/// <summary>
		/// Returns false when the point hits nothing but the surface itself, so no tip shows over
		/// empty space; Owner.OnGetTip may replace the text before it is returned.
		/// </summary>
		bool IHoverTip.TryGetTip(Point point,ref string s)
		{
			if( mouseHandledByExtension )
			{
				s = string.Empty;
				return false;
			}

			object oExtra = null;
			IUIObject uim = HitTestPoint(point.X, point.Y, ref oExtra);
			s         = uim.GetString( UIString.Tip);
			GetTipEventArgs e = new GetTipEventArgs(uim, s);

            Owner.OnGetTip(e);
			if (e.isTextChanged)
			{
				s = e.tipText;
			}
			
			return (uim != this);
		}

		bool IHoverTip.IsTipEnabled()
		{
			// Tips are off while a drag is being tracked, even if the owner allows them.
			return (Owner.ShowTips && TrackObject == null);
		}
		#endregion

		protected override void OnPaint(PaintEventArgs e)
		{
			Rectangle          r  = ClientRectangle;
			IGraphicsEx        gx = new GraphicsEx(e.Graphics);
			// The frame is painted first and narrows r, so the plot is resized and painted only
			// inside what remains.
			PaintBar           pb = Owner.frame.fs(gx, ref r, PaintBar.Background|PaintBar.Border|PaintBar.Adorn);
			Plot.ResizeIfNeeded(gx, false, ref r, 0);			
			Owner.PaintChart(pb, gx, ref r);

			// While the zoom overlay is open, a watermark is drawn over the chart and the overlay
			// is painted on top of it.
			if (zoomOverlay != null)
			{				
				Owner.m_rDisplay.DrawWatermark(gx, 0.4f);
				zoomOverlay.GR(e.Graphics);				
			}						
		}

		public override Rectangle DisplayRectangle
		{
			get
			{
				return DisplayBounds;
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e) ;

			// DisplayBounds starts as the whole client area; when the frame has no full border,
			// the adornment shrinks it to its content area, and DisplayRectangle reports the
			// result.
			DisplayBounds = ClientRectangle ;
			IFrame frame = Owner.frame ;
			if( !frame.FullBorder )
			{
				IAdornment adornment = frame.Adornment ;
				if (adornment != null)
				{
					Rectangle rcClient = DisplayBounds;
					adornment.RecalcLayout(AdornmentItem.Content, ref DisplayBounds, ref rcClient, 0);
				}
			}
			RequestRedraw(true) ;
		}

		internal void RequestRedraw(bool doPaint)
		{
			// Setting the resize flag also makes HitTestPoint return the surface until the next
			// paint recomputes the layout.
			Plot.m_bNeedResize = true ;
			if( doPaint )
			{
				Invalidate(true) ;
			}
		}

		internal void SetControlStyle(ControlStyles flags, bool value)
		{
			SetStyle(flags, value) ;
		}

		/// <summary>
		/// With depth above one and per-series cells, the cell under the mouse is computed from a
		/// grid. For example, depth 5 and 2 cluster columns give (5+2-1)/2 = 3 rows; a 400x300
		/// chart gives 200-pixel columns and 100-pixel rows; a point 250 right of and 120 below the
		/// chart origin lands in column 1, row 1, slot 1*2+1 = 3.
		/// </summary>
		private IUIObject HitTestSeries(SeriesPainter cv, bool inside, int x, int y, ref object oExtra)
		{
			if (!inside)
			{
				// mouse point is outside chart.
				return this;
			}			

			int nSeries = Owner.data.Series;
			if( Plot.m_nDepth>1 ) // more than one dimension (z)
			{
				if( (Plot.m_dwTypeProp&GalleryProp.OriginalMarkerWidth) != 0 || cv.IsMulti(MultiFlag.Series) )
				{
					int nCols, nRowHeight, nColWidth;				
					int nColsUsed;		

					nCols        = cv.CalcClusterColumns ();
					nColsUsed    = (Plot.m_nDepth + nCols - 1) / nCols;					
					nColWidth    = (Plot.m_rcChart.Width) / nCols;		
					nRowHeight   = (Plot.m_rcChart.Height) / nColsUsed;
					
					int nTargetCol = (x - Plot.m_rcChart.left) / nColWidth;
					int nTargetRow = (y - Plot.m_rcChart.top ) / nRowHeight;
					int nSlot      = nTargetRow * nCols + nTargetCol;

					// Slots must be mapped to series one by one when series are shown separately
					// or some are hidden. Vector series are skipped without using a slot, and each
					// other series uses one slot and advances by its required series count.
					// Example: series 0 is a vector needing 2 series, so slot 0 maps to series 2.
					if (cv.IsMulti(MultiFlag.Series) || Plot.m_nVisibleSeries != nSeries)
					{
						int nSlotTmp = 0;
						int nSer = 0;
						while (nSer < nSeries)
						{
							SeriesAttributes sa = Owner.GetSerieAttributes(cv, nSer, MultiFlag.Series);
							if ((sa.TypeMask&ChartType.Vector) != 0)
							{
								nSer += sa.GetRequiredSeriesCount();
								continue;
							}
						
							if (nSlotTmp >= nSlot)
							{
								break;
							}

							nSlotTmp++;
							nSer += sa.GetRequiredSeriesCount();
						}
						cv.m_nCurSer = nSer;
					}
					else
					{
						// Otherwise each slot covers a fixed number of series, so slot 3 with one
						// required series per slot gives series 3.
						cv.m_nCurSer = nSlot / cv.PerSeriesAttributes.GetReqSeries();
					}
					cv.m_nFirstSer = cv.m_nLastSer = cv.m_nCurSer;

					// A slot past the last series means the point is in an empty cell, so nothing
					// is hit.
					if(cv.m_nCurSer >= nSeries)
					{
						// outside series count
						return this;
					}

					cv.LayoutCell (nCols, nSlot, cv.PerSeriesAttributes.m_nVolume);
				}
				else
				{
					// all series on one number
					cv.m_nCurSer = cv.m_nFirstSer = 0;
					// Every series shares one cell, so the whole range is laid out as a single
					// full-size cell.
					cv.m_nLastSer = nSeries-1;
					cv.LayoutCell (1, -1, 100);
				}
			}
			else
			{
				cv.m_nCurSer = cv.m_nFirstSer = 0;
				cv.m_nLastSer = nSeries-1;
				cv.LayoutCell (1, -1, 100);
			}

			// Per-series overrides and the label font are applied before the gallery runs, so the
			// hit test uses the same geometry as painting.
			cv.ApplyOverrides (cv.m_nCurSer);
			cv.InitLabelFont (true);
									
			int nGalleryIndex = cv.PerSeriesAttributes.m_nGalleryIndex;
			IGalleryType gallery = cv.PerSeriesAttributes.m_pGalleryType;

			bool          bWantMessages = false;
			IGalleryTypeHitTest galleryTypeHitTest = gallery as IGalleryTypeHitTest;
			IUIObject     target        = this;

			// Galleries with their own hit test may set the target directly. The others are
			// painted in detection mode, and the point counts as hit when both values the paint
			// returns are zero.
			if (galleryTypeHitTest != null)
			{
				// supports hit test
				if (galleryTypeHitTest.HitTest(nGalleryIndex, cv, x, y, ref target))
				{
					bWantMessages = true;
				}
			}
			else
			{
				// does not support hit test
				cv.m_bAxis = false;
				cv.BeginClusterPaint ();					
					
				int c1, c2;

				gallery.Paint(nGalleryIndex, cv, out c1, out c2);
				
				cv.EndClusterPaint ();

				if( c1 == 0 && c2 == 0)
				{
					bWantMessages = true ;
				}
			}

			// When the gallery reported a hit but gave no object, a data point tracker is built
			// from the painter's current series and value. oExtra receives them as a Point of
			// (series, point).
			if (bWantMessages && (target == this))
			{
				DataPointTrack htm = new DataPointTrack(Owner, cv.m_nCurSer, cv.m_nCurVal) ;
				htm.hitType  = (cv.m_flags & BoundFlags.InverseY)==0 ? HitType.Point : HitType.Between ;
				oExtra = new Point(htm.seriesIndex, htm.pointIndex) ;
				target = htm ;
			}
			return target ;
		}

		/// <summary>
		/// Builds the slot rectangle of marker m_nCurVal across the whole plot depth. With always
		/// set, it recomputes the marker position and returns the rectangle with false. Otherwise
		/// it returns whether the point lies in the rectangle and leaves rect empty.
		/// </summary>
		internal bool TestMarkerHit(SeriesPainter cv, Point point, bool always, out Rectangle rect, bool rcControl)
		{
			RECT        rc = new RECT();
			RECT        r;
			int         nSlot, nPixelSlot;
			Point       p;

			// The slot is normally one axis step plus a pixel wide. For an open-holder gallery,
			// the last visible marker gets a 1-pixel slot, and the slot grows in the negative
			// direction when the increment sign and the detecting flag disagree.
			if (cv.m_nCurVal==(Plot.m_nScrollPos + Plot.m_nNumMark-1) && 
				0 != (cv.m_dwTypeProp & GalleryProp.OpenHolder) )
			{
				// test if represents open holder
				nPixelSlot = 1;
			}
			else
			{
				nPixelSlot = Plot.m_xyDist + 1;
			}

			if( 0 != (cv.m_dwTypeProp&GalleryProp.OpenHolder) )
			{				
				if (cv.m_xyIncre < 0 && !cv.m_bDetecting || cv.m_xyIncre > 0 && cv.m_bDetecting)
				{
					nPixelSlot = -nPixelSlot;
				}
			}

			if( rcControl )
			{
				r = Plot.m_rcControl;
			}
			else
			{
				r = Plot.m_rcChart;
			}
			if( always )
			{
				cv.m_xyIndex = cv.GetMarkerPos(cv.m_nIndex, cv.m_nCurSer, cv.m_nCurVal, out cv. m_dXValue);
				cv.m_p3DMarker.z = 0;
				cv.m_zWidth      = Plot.m_zMax;
			}
			nSlot        = cv.m_xyIndex;
			// Indexed galleries, other than open holders, center the slot on the marker. For
			// example, a 20-pixel step with m_iXsig 1 moves the slot start 10 pixels back.
			if ((cv.m_dwTypeProp & GalleryProp.UseIndex) != 0 && (cv.m_dwTypeProp & GalleryProp.OpenHolder) == 0)
			{
				nSlot -= Plot.m_iXsig * Plot.m_xyDist / 2;
			}
			if( cv.IsType(ChartType.Chart3D) )
			{
				// In 3D, the slot is an eight-corner box spanning the plot height (or width, when
				// horizontal) and the marker depth. Its projected corners give the screen bounding
				// rectangle.
				Point3D[]  v = new Point3D[8];

				// left and top start at 20000 and right and bottom at 0, so the first projected
				// corner replaces all four bounds.
				rc.left        = 20000;
				rc.top         = 20000;
				rc.right       = 0;
				rc.bottom      = 0;
				if( !Plot.m_bHorizontal )
				{
					v[0].x = nSlot;
					v[0].y = r.top;
					v[0].z = cv.m_p3DMarker.z;
					v[1].x = v[0].x+nPixelSlot;
					v[1].y = v[0].y;
					v[1].z = v[0].z;
					v[2].x = v[0].x;
					v[2].y = v[0].y;
					v[2].z = v[0].z+cv.m_zWidth;
					v[3].x = v[1].x;
					v[3].y = v[1].y;
					v[3].z = v[2].z;

					v[4].x = v[0].x;
					v[4].y = r.bottom;
					v[4].z = v[0].z;
					v[5].x = v[1].x;
					v[5].y = v[4].y;
					v[5].z = v[1].z;
					v[6].x = v[2].x;
					v[6].y = v[4].y;
					v[6].z = v[2].z;
					v[7].x = v[3].x;
					v[7].y = v[4].y;
					v[7].z = v[3].z;
				}
				else
				{
					v[0].x = r.left;
					v[0].y = nSlot;
					v[0].z = cv.m_p3DMarker.z;
					v[1].x = v[0].x;
					v[1].y = v[0].y - nPixelSlot;
					v[1].z = v[0].z;
					v[2].x = v[0].x;
					v[2].y = v[0].y;
					v[2].z = v[0].z+cv.m_zWidth;
					v[3].x = v[1].x;
					v[3].y = v[1].y;
					v[3].z = v[2].z;

					v[4].x = r.right;
					v[4].y = v[0].y;
					v[4].z = v[0].z;
					v[5].x = r.right;
					v[5].y = v[1].y;
					v[5].z = v[1].z;
					v[6].x = r.right;
					v[6].y = v[2].y;
					v[6].z = v[2].z;
					v[7].x = r.right;
					v[7].y = v[3].y;
					v[7].z = v[3].z;
				}
				for (int i=0; i<8; i++)
				{
					p = cv.m_px3D.Proyect(ref v[i]);
					if (p.X > rc.right)
					{
						rc.right  = p.X;
					}
					if (p.X < rc.left)
					{
						rc.left   = p.X;
					}
					if (p.Y > rc.bottom)
					{
						rc.bottom = p.Y;
					}
					if (p.Y < rc.top)
					{
						rc.top    = p.Y;
					}
				}
			}
			else if( Plot.m_bHorizontal )
			{
				rc.left        = r.left;
				rc.right       = r.right;
				rc.bottom      = nSlot;
				rc.top         = rc.bottom - nPixelSlot;
			}
			else
			{
				rc.left        = nSlot;
				rc.right       = nSlot + nPixelSlot;				
				rc.top         = r.top;
				rc.bottom      = r.bottom;
			}
			if (always)
			{
				rect   = (Rectangle) rc;
				return false;
			}

			rect = Rectangle.Empty;
			return rc.Contains( point ) ;
		}

		/// <summary>
		/// Checks the axes first and returns the first object found. It then checks the sw and sx
		/// members, but only when seriesSelection is set. Last, it checks the sy member, but only
		/// when seriesSelection is not set. It returns null when none hit. Pictorial charts and
		/// calls with zones false skip the first two stages.
		/// </summary>
		private IUIObject HitTestZones(SeriesPainter cv, IGraphicsEx gx, bool seriesSelection, int x, int y, bool zones, ref object oExtra)
		{
			IUIObject targetObj;
			Rectangle[] drawRects = Plot.GetDrawRectangles();
			if (zones && !cv.IsTypeEx(ChartTypeEx.Pictorial))
			{
				targetObj = Owner.Axes.HitTestAxes(cv, gx, drawRects, x, y, ref oExtra);
				if (targetObj != null)
				{
					return targetObj;
				}
				if (seriesSelection)
				{
					if (Owner.sw != null)
					{
						targetObj = Owner.sw.KH(cv, gx);
						if (targetObj != null)
						{
							return targetObj;
						}
					}
					if (Owner.sx != null)
					{
						targetObj = Owner.sx.FU(cv, gx, true);
						if (targetObj != null)
						{
							return targetObj;
						}
					}
				}
			}
			if (!seriesSelection && Owner.sy != null)
			{
				targetObj = Owner.sy.KS(cv, gx, drawRects);
				if (targetObj != null)
				{
					return targetObj;
				}
			}
			return null;
		}

		/// <summary>
		/// Asks only sx, and only when series selection is on; returns null otherwise.
		/// </summary>
		private IUIObject HitTestSeriesSelection(SeriesPainter cv, IGraphicsEx gx, bool seriesSelection, bool zones)
		{
			if (seriesSelection && Owner.sx != null)
			{
				IUIObject target = Owner.sx.FU(cv, gx, false);
				if (target != null)
				{
					return target;
				}
			}
			return null;
		}

		/// <summary>
		/// Returns the surface itself whenever nothing more specific is hit, so callers compare the
		/// result with this rather than with null.
		/// </summary>
		internal IUIObject HitTestPoint(int x, int y, ref object oExtra)
		{	
			HitKind = HitType.None;

			// A pending layout or a nonzero result from Owner.EG makes the test return the surface
			// at once, before any drawing.
			if (Plot.m_bNeedResize)
			{
				return this;
			}

			if (HitType.None != Owner.EG())
			{
				return this;
			}

			IUIObject targetObj;

			// Objects from Owner.rp are tried before any series drawing, and they win when their
			// HitType is not None.
			targetObj = Owner.rp.HitTest(x, y);
			if (targetObj != null && targetObj.HitType != HitType.None)
			{
				return targetObj;
			}

			bool inside;
			Point p = new Point(x,y);
            
			//include depth and scatter margins
			Rectangle r = new Rectangle(Plot.m_rcChart.left, Plot.m_rcChart.top, Plot.m_rcChart.Width, Plot.m_rcChart.Height);
			r.Width  += Plot.m_zDesp;
			r.Height += Plot.m_zDesp;  
			r.Y       -= Plot.m_zDesp;

			inside    = r.Contains( p );

			// The probe is one white pixel, and the graphics are shifted by (-x,-y) so that
			// drawing at the mouse point lands on that pixel. Smoothing is off for it.
			Bitmap bitmap   = new Bitmap(1,1) ;
			bitmap.SetPixel(0,0, Color.White);
			System.Drawing.Graphics graphics = System.Drawing.Graphics.FromImage(bitmap) ;
			graphics.TranslateTransform(-x, -y) ;
			IGraphicsEx gx   =  new GraphicsEx(graphics) ;
			gx.Smooth = 0 ;
			Rectangle rClient = DisplayRectangle ;

			SeriesPainter cv  = new SeriesPainter(Owner, true, true);
			cv.m_gx       = gx;
			cv.m_bitmapDetect = bitmap ;
			cv.m_xDetect  = x ;
			cv.m_yDetect  = y ;

			if( inside && (Plot.m_dwTypeProp & GalleryProp.Button) != 0 )
			{
				HitKind = HitType.Userside;
			}

			if( cv.BeginPaint(true) == false )
			{
				targetObj     = this;
			}
			else
			{
				// Pens and the fill become black, and the border pen is at least 3 pixels wide, so
				// thin outlines are still found near the point; this pen is created here and
				// disposed after the test.
				cv.m_penBorder = new Pen( Color.Black, Math.Max(3, Owner.globalAttributes.m_Border.Width) );
				cv.m_brushFill = Brushes.Black;
				cv.m_penMarker = Pens.Black;
				cv.m_penMarkerLeft = Pens.Black;

				if ((cv.m_dwTypeProp&GalleryProp.Button) == 0)
				{
					targetObj = HitTestSeries(cv, inside, x, y, ref oExtra);
				}
				else
				{
					targetObj = HitTestButtons(cv, inside, x, y, ref p, ref oExtra);
				}

				cv.m_penBorder.Dispose();
			}
			// EndPaint and Restore run even when BeginPaint fails, and the probe bitmap and
			// graphics are released on both paths.
			cv.EndPaint() ;
			cv.Restore();

			((System.Drawing.Image)bitmap).Dispose();
			graphics.Dispose();
			return targetObj;
		}

		object IHitTest.HitTest( int x, int y, ref object oExtra )
		{
			return HitTestPoint(x,y, ref oExtra);
		}

		/// <summary>
		/// Returns false only when a Shift+Ctrl+Alt double click opens the zoom overlay, which ends
		/// the mouse-down handling. When the overlay is already open, any click closes it, restores
		/// double buffering from the Owner.rj CacheText bit and repaints, and then returns true so
		/// the click is processed.
		/// </summary>
		private bool ProcessOverlayClick(MouseEventArgs e)
		{
			if ( zoomOverlay != null)
			{
				zoomOverlay.Dispose();
                SetStyle(ControlStyles.DoubleBuffer, (Owner.rj & ControlProp.CacheText) != 0);
				zoomOverlay = null;
				Refresh();
			}
			else if (e.Clicks == 2 && ((ModifierKeys & (Keys.Shift | Keys.Control | Keys.Alt)) == (Keys.Shift | Keys.Control | Keys.Alt)))
			{
				SetStyle(ControlStyles.DoubleBuffer, true);
				zoomOverlay = new ZoomOverlay(this, Owner.chartColors, 2);
				return false;
			}

			return true;
		}

		ChartTabPage[] ILayoutCalculator.CalculateLayouts(PropertyDialogs section, aj subSection)
		{
			// Owner.EE is called before the three pages are built from their resource sets.
			ChartTabPage[] pages = new ChartTabPage[3];
			Owner.EE();
			pages[0]      = new SysaVo.ChartFX.UI.ah(Owner.GetResourceSet("UI.GeneralPage", typeof(PropertyFrame)));
			pages[1]      = new SysaVo.ChartFX.UI.ar(Owner.GetResourceSet("UI.SeriesPage", typeof(PropertyFrame)));
			pages[2]      = new SysaVo.ChartFX.UI.ag(Owner.GetResourceSet("UI.AxisPage", typeof(PropertyFrame)));
			return pages;
		}

		/// <summary>
		/// Invalidates the slot of marker nVal, widened by one step toward the previous marker when
		/// neighbours is set. When nVal is the first visible value, neighbours instead also
		/// invalidates the last visible marker's slot.
		/// </summary>
		internal void InvalidateMarker(int nVal, GalleryProp dwTypeProp, bool neighbours, bool rcControl, int padding)
		{
			Rectangle r;
			SeriesPainter cv    = new SeriesPainter(Owner, false, false);
			cv.m_nCurVal  = nVal;
			cv.m_dwTypeProp    = dwTypeProp;
			TestMarkerHit(cv, new Point(0, 0), true, out r, rcControl);
			// bLastValue is true for the first visible value, m_nScrollPos; the last visible one
			// is m_nScrollPos + m_nNumMark - 1.
			bool bLastValue = nVal==Plot.m_nScrollPos;
			if( !bLastValue )
			{
				if( neighbours )
				{
					if (Plot.m_bHorizontal)
					{
						// Horizontal charts grow the rectangle downward by one step; vertical
						// charts move its left edge back one step and widen it by the same amount.
						r.Height += Plot.m_xyDist;
					} 
					else 
					{
						r.X      -= Plot.m_xyDist;
						r.Width  += Plot.m_xyDist;
					}
				}
			}			
			if (padding != 0 )
			{
				r.Inflate(padding, padding);
			}
			Invalidate(r);
			if( bLastValue )
			{
				if( neighbours )
				{
					cv.m_nCurVal = Plot.m_nNumMark+Plot.m_nScrollPos-1;
					Owner.surface.TestMarkerHit(cv, new Point(0, 0), true, out r, rcControl);
					if (padding != 0 )
					{
						r.Inflate(padding, padding);
					}
					Owner.surface.Invalidate(r);
				}
			}
			cv.Restore();
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			// A press during a drag is ignored, so the tracked object keeps the capture.
			if( TrackObject != null )
			{
				return;
			}

			Owner.Focus();
			if (!ProcessOverlayClick(e))
			{
				return;
			}

			// Extensions see the press before hit testing; if one handles it, no owner event is
			// raised.
			if (Owner.extensionManager != null && Owner.extensionManager.InvokeExtensionMethod(ViewMode.MouseX, IMouseXMethod.MouseDown, new object[] { e }))
			{
				return;
			}

			// HitExtra is filled by the hit test and passed on, so owner handlers and OnMouseUp
			// see the same extra data.
			IUIObject target      = HitTestPoint(e.X, e.Y, ref HitExtra);            
			MouseEventArgsX ue    = new MouseEventArgsX(e, target, HitExtra);          
			if (e.Clicks == 1)
			{
				Owner.OnMouseDown(ue) ;
			}
			else
			{
				Owner.OnDoubleClick(ue);
			}
			if (ue.isHandled)
			{
				return;
			}

			HitObject = target;
			TrackObject = null;
            // Capture can throw a SecurityException when permission is lacking; the press is then
            // handled without capture.
            try
            {
			    Capture   = true ;
            }
            catch (SecurityException)
            {
            }
            
            if (e.Button == MouseButtons.Left && e.Clicks == 1)
			{
				// In the Owner.rm or crosshair modes, a target that does not track drags gives way
				// to the surface, whose MouseTrack returns true in those modes.
				if (Owner.rm || Owner.CrossHairs)
				{
					if (false == target.MouseTrack(e.X, e.Y))
					{
						HitObject = this;
						HitExtra = null;
					}
				}
				
				if (HitObject.MouseTrack(e.X, e.Y))
				{
					// Only objects whose MouseTrack returns true become TrackObject, and the
					// direction reported by BeginMouseTrack picks the resize cursor.
					TrackObject = (IUIObjectTrack) HitObject;
					UITrackDirection direction = TrackObject.BeginMouseTrack(e.X, e.Y);
					
					switch ( direction )
					{
						case UITrackDirection.Horizontal:
							Cursor = Cursors.SizeWE;
							break;
						case UITrackDirection.Vertical:
							Cursor = Cursors.SizeNS;
							break;
						case UITrackDirection.Both:
							Cursor = Cursors.SizeAll;
							break;
					}
				}
			}
		}
		
		protected override void OnMouseUp(MouseEventArgs e)
		{
			// While a drag is being tracked, only the left button's release ends it; other buttons
			// are ignored.
			if (TrackObject != null && e.Button != MouseButtons.Left)
			{
				return;
			}
			
			if (Owner.extensionManager != null && Owner.extensionManager.InvokeExtensionMethod(ViewMode.MouseX, IMouseXMethod.MouseUp, new object[] { e }))
			{
				return;
			}

			MouseEventArgsX ue    = new MouseEventArgsX(e, HitObject, HitExtra);
			Owner.OnMouseUp(ue);
			if (ue.isHandled)
			{
				return;
			}

			// HitObject is null when the press was handled elsewhere, so the release has nothing
			// to act on.
			if (HitObject == null)
			{
				return;
			}

			Capture      = false ;
			if (e.Button == MouseButtons.Right)
			{
				if (Owner.ContextMenus)
				{
					int nCommandMenu = HitObject.GetCommandMenu(this, e.X, e.Y);
					if (nCommandMenu != -1)
					{
						// When the menu target is not the surface, command events are routed
						// through this surface's OnCommandEvent, which forwards them to the
						// target.
						CommandEventHandler eventHandler = (HitObject == (IUIObject) this ) ? null : new CommandEventHandler((this as IUIObject).OnCommandEvent);
						((ICommandBar) Owner.Commands).ShowCommandMenu((ICommand) null, nCommandMenu, this, new Point(e.X, e.Y), eventHandler, CommandMenuFlags.Filter, HitObject);
					}
				}
			}
			else if (TrackObject != null)
			{
				TrackObject.EndMouseTrack(e.X, e.Y);
				Cursor = Cursors.Arrow;
				TrackObject = null;
			}
			else if (0 != ((int) Owner.rz & 1) )
			{
				string strLink = HitObject.GetString(UIString.ToolTip);
				if (strLink != null)
				{
					string strText = HitObject.GetString(UIString.Text);
					Owner.OnProcessUrl(strLink, strText);
				}
			}

			HitObject = null;
			HitExtra = null;
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			// Tips see every move, even those an extension consumes.
			Tips.OnMouseMoved (e) ;
			if (Owner.extensionManager != null && Owner.extensionManager.InvokeExtensionMethod(ViewMode.MouseX, IMouseXMethod.MouseMove, new object[] { e }))
			{
				mouseHandledByExtension = true ;
				return;
			}
            mouseHandledByExtension = false;

			MouseEventArgsX ue    = new MouseEventArgsX(e, (IUIObject) TrackObject, HitExtra);
			Owner.OnMouseMove(ue);
			if (ue.isHandled)
			{
				return;
			}

			// During a drag, moves go only to the tracker, and no hover hit test runs.
			if (TrackObject != null)
			{
				TrackObject.MouseTracking(e.X, e.Y);
				return;
			}

			if (0 == ((int) Owner.rz & 1) )
			{
				// user mode not allowed
				return;
			}

			// The hand cursor marks objects that have a ToolTip string, the same test that
			// triggers OnProcessUrl on release.
			object oExtra  = null;
			IUIObject uim = HitTestPoint(e.X, e.Y, ref oExtra);
			string    str = uim.GetString(UIString.ToolTip);
			if( uim != this && str != null )
			{
				Cursor = Cursors.Hand;
			}
			else
			{
				Cursor = Cursors.Arrow;
			}
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			Owner.OnMouseEnter(e);
		}
		
		protected override void OnMouseLeave(EventArgs e)
		{
			// During a drag the pointer may leave the control while capture holds, so the tip
			// state is left unchanged.
			if (TrackObject == null)
			{
				Tips.OnMouseLeft(e);
			}
			Owner.OnMouseLeave(e);
		}

		protected override void OnHandleDestroyed(EventArgs e)
		{
			Tips.OnHandleGone(e);
			if (zoomOverlay != null)
			{
				zoomOverlay.Dispose();
				zoomOverlay = null;
			}
		}

		internal void ResetMouseState()
		{
			Cursor    = Cursors.Arrow ;
            mouseHandledByExtension = false;
			isTracking = false ;
			TrackObject = null;
		}

		/// <summary>
		/// After swapping x and y for horizontal charts, the corners are ordered so each axis gets
		/// its low and high value. Y values come from y2 then y1 because screen y grows downward.
		/// On category axes that do not scroll, bounds round inward, so 2.3 to 5.8 zooms to 3 to 5.
		/// </summary>
		internal void ZoomToRect(int x1, int y1, int x2, int y2)
		{
			if (Plot.m_bHorizontal)
			{
				DrawHelpers.SwapInts(ref x1, ref y1) ;
				DrawHelpers.SwapInts(ref x2, ref y2);
			}
			if (Plot.m_bHorizontal && x1<x2 || !Plot.m_bHorizontal && x1>x2)
			{
				DrawHelpers.SwapInts(ref x1, ref x2) ;
			}
			if (Plot.m_bHorizontal && y1<y2 || !Plot.m_bHorizontal && y1>y2)
			{
				DrawHelpers.SwapInts(ref y1, ref y2) ;
			}
			foreach( Axis axis in Owner.Axes )
			{
				if (axis==null)
				{
					continue;
				}

				double t1, t2;
				if (axis.IsYAxis)
				{
					t1 = axis.PixelToValue(y2) ;
					t2 = axis.PixelToValue(y1);
				}
				else
				{
					t1 = axis.PixelToValue(x1) ;
					t2 = axis.PixelToValue(x2) ;
			
					if( !Plot.m_bUseXData && (axis.StyleFlags&AX.Scroll) == 0 )
					{
						t1 = Math.Ceiling(t1);
						t2 = Math.Floor(t2);
					}
				}
				axis.Zoom(t1, t2);
			}
			Update() ;
		}

		string IUIObject.GetString( UIString id )
		{
			return string.Empty;
		}

		Color IUIObject.GetColor( UIColor id )
		{
			switch (id)
			{
				case UIColor.Highlight:
					if (HitKind == HitType.Userside)
					{
						return Owner.InsideColor;
					}
					else
					{
						return ((Control) Owner).BackColor;
					}
			}
			return Color.Empty ;
		}

		/// <summary>
		/// Events whose objExtra is the surface stop here. Dispatched events go to the target with
		/// bContinue cleared, and they reach the command controller only if the target sets it
		/// again.
		/// </summary>
		void IUIObject.OnCommandEvent(object sender, CommandsEventArgs e)
		{
			if (e.objExtra == this)
			{
				// prevent same target receive same event again.
				return ;
			}

			if( !Owner.commandController.im(e) )
			{ 
				return ;
			}
			if (e.nNotify == CommandEventNotify.Dispatch)
			{
				IUIObject target = e.objExtra as IUIObject ;
				if (target != null)
				{
					e.bContinue = false ;
					target.OnCommandEvent(sender, e) ;
					if (e.bContinue)
					{
						Owner.commandController.iq((ICommand) null, e ) ;
					}
				}
			}
			return ;
		}

		int IUIObject.GetCommandMenu(object sender, int x, int y)
		{
			// The print preview command is enabled only when the ShowZoomMenu style is set.
			ICommandBar commands = Plot.OwnerChart.Commands ;
			commands.GetCommandFromPos((int) ToolId.PrintPreview).Enabled = Owner.HasStyle(ChartStyle.ShowZoomMenu) ;
			return 37;
		}

		HitType IUIObject.HitType
		{
			get
			{
				// Outside a drag this reports the last hit kind; during a drag it depends on
				// Owner.rm.
				if ( !isTracking )
				{
					return HitKind ;
				}
				if ( !Owner.rm  )
				{
					return HitType.Plot3DX ;
				}
				return HitType.Plot3DY ;
			}
		}

		bool IUIObject.MouseTrack(int x, int y)
		{
			return ( Owner.rm || Owner.CrossHairs );
		}

		/// <summary>
		/// The drawing is reversible, so a second call with the same trackRect erases it. In
		/// Owner.rm mode it draws a dashed frame; otherwise it draws two lines across the plot
		/// through the rectangle's bottom-right corner.
		/// </summary>
		private void DrawTrackFeedback()
		{
            RECT rrClip = trackRect;

			if( rrClip.IsEmpty() )
			{
				return;
			}

			Rectangle rr   = RectangleToScreen((Rectangle) Plot.m_rcControl);
			Rectangle rrTarget = RectangleToScreen((Rectangle) rrClip);
			
			if( Owner.rm  )
			{
				ControlPaint.DrawReversibleFrame( rrTarget, Color.Transparent, FrameStyle.Dashed) ;
			}
			else
			{
				ControlPaint.DrawReversibleLine( new Point(rr.Left, rrTarget.Bottom), new Point(rr.Right, rrTarget.Bottom), Color.Transparent ) ;
				ControlPaint.DrawReversibleLine( new Point(rrTarget.Right, rr.Top), new Point(rrTarget.Right, rr.Bottom), Color.Transparent ) ;
			}
		}

		void IUIObjectTrack.MouseTracking(int x, int y)
		{
			// The point is clamped to the control plot area, so the feedback never leaves it.
			if( !Plot.m_rcControl.Contains(new Point(x, y)) )
			{
				x = Math.Min(x, Plot.m_rcControl.right );
				x = Math.Max(x, Plot.m_rcControl.left );
				y = Math.Min(y, Plot.m_rcControl.bottom);
				y = Math.Max(y, Plot.m_rcControl.top );
			}
			// The old feedback is erased before trackRect changes, then drawn again at the new
			// corner.
			DrawTrackFeedback() ;
			trackRect.right         = x ;
			trackRect.bottom        = y ;
			if( !trackRect.IsEmpty() )
			{
				RectangleToScreen((Rectangle) trackRect) ;
				DrawTrackFeedback() ;
			}
		}

		void IUIObjectTrack.EndMouseTrack(int x, int y)
		{
			// In Owner.rm mode the release zooms to the dragged rectangle; otherwise the crosshair
			// lines are drawn once more to erase them.
			if( Owner.rm )
			{
				ZoomToRect(trackRect.left, trackRect.top, x, y);
			}
			else if( !trackRect.IsEmpty() )
			{
				Rectangle rrClip = RectangleToScreen((Rectangle) trackRect);
				Rectangle rr = RectangleToScreen((Rectangle) Plot.m_rcControl);				
				ControlPaint.DrawReversibleLine( new Point(rr.Left, rrClip.Bottom), new Point(rr.Right, rrClip.Bottom), Color.Transparent) ;
				ControlPaint.DrawReversibleLine( new Point(rrClip.Right, rr.Top), new Point(rrClip.Right, rr.Bottom), Color.Transparent ) ;
			}
			isTracking = false ; 
		}

		/// <summary>
		/// Scrolls the plot pixels of axis nAxis by clicks steps with ScrollWindowEx, then
		/// invalidates the edges the copy cannot fill. With invert, each click is a minor step
		/// instead of one unit.
		/// </summary>
		internal void ScrollBy(short nAxis, int clicks, bool newrect, bool invert)
		{
			if (clicks == 0)
			{
				return;
			}
			Axis  axisF = Owner.Axes[nAxis];

			double d1 = 1;
			if (invert)
			{
				d1 = Math.Abs(axisF.MinorStepSize);
			}
			if( nAxis == 2 )
			{ 
				// 3d 
				if( Owner.tg != null )
				{ 
					Owner.tg.Invalidate();
				}
				if( Owner.tj != null )
				{
					Owner.tj.Invalidate();
				}
				if( (Owner.globalAttributes.m_dwTypeMask & VisualAndStyleMask.Border3D) != 0
					|| Owner.Chart3D || Plot.m_bUseXData ) // do not scroll using the gdi in 3D
				{
					Invalidate();
					return ;
				}
			}

			try
			{ 
				// The feedback is erased before the copy and redrawn after it, so the copy does
				// not carry XOR pixels along.
				if( isTracking )
				{
					DrawTrackFeedback( );
				}

				ScrollRect rcCr;
                rcCr.Left = Plot.m_rcChart.left;
                rcCr.Top = Plot.m_rcChart.top;
                rcCr.Right = Plot.m_rcChart.right;
                rcCr.Bottom = Plot.m_rcChart.bottom;                

                bool bIndexedScrolling = ((Plot.m_dwTypeProp&GalleryProp.UseIndex) != 0 && !Plot.m_bUseXData);
				int  nPixelOffset = bIndexedScrolling ? Plot.m_xyDist / 2 : 0;

				// Example: 2 clicks, step 1 and a pixel factor of 15 scroll by -30 pixels.
				int  nPixels = - (int) (clicks * d1 * axisF.PixelFactor);
				int nAreaPixels;
				// The scrolled strip spans the visible marks: with a 20-pixel step and 10 marks,
				// indexed scrolling covers 20*9 = 180 pixels and offsets the strip by half a step;
				// otherwise it covers 200.
				if (bIndexedScrolling)
				{
					nAreaPixels = Plot.m_xyDist * (Plot.m_nNumMark - 1);
				}
				else
				{
					nAreaPixels = Plot.m_xyDist * Plot.m_nNumMark;
				}
				
				ScrollRect invalidRect;
				int nOffset;
				// With newrect, the strip is extended by the axis label extent measured now;
				// otherwise by a fixed 6 pixels.
				if( newrect )
				{
					Graphics graphics = CreateGraphics();
					nOffset = axisF.MeasureExtent( new GraphicsEx(graphics));
					graphics.Dispose();
				}
				else
				{
					nOffset = 6;
				}
				if( Plot.m_bHorizontal )
				{
					// data from botton to top
					rcCr.Left        -= nOffset;
					rcCr.Bottom      -= nPixelOffset;
					rcCr.Top          = rcCr.Bottom - nAreaPixels + 1;
					ScrollWindowEx(Handle, 0, -nPixels, ref rcCr, ref rcCr, IntPtr.Zero, out invalidRect, 6);
				}
				else
				{
					rcCr.Bottom += nOffset;
					rcCr.Left += nPixelOffset + 1;
					rcCr.Right = rcCr.Left + nAreaPixels - 1;
					ScrollWindowEx(Handle, nPixels, 0, ref rcCr, ref rcCr, IntPtr.Zero, out invalidRect, 6);
					Rectangle rr = new Rectangle(rcCr.Left, rcCr.Top, rcCr.Right-rcCr.Left, rcCr.Bottom-rcCr.Top);

					int nMarkerSize;
					if ((Plot.m_dwTypeProp&GalleryProp.OriginalMarkerSize) != 0)
					{
						nMarkerSize = Owner.globalAttributes.m_nMarkerSize;
					}
					else
					{
						nMarkerSize = 0;
					}

					// Markers can overhang the strip by their size, so thin bands at both ends and
					// along the top are repainted, plus the bottom band when labels were not
					// remeasured.
					int hh = nMarkerSize;
					if( bIndexedScrolling )
					{
						rr.X      = rcCr.Left -hh - 1;
						rr.Width      = hh + 2;
						Invalidate(rr);
						rr.X       = rcCr.Right - 1;
						rr.Width       = hh + 2;
						Invalidate(rr);
						rr = new Rectangle(rcCr.Left -hh - 1, rcCr.Top -hh - 1, (rcCr.Right - rcCr.Left) + (hh + 1) * 2, (hh + 1) * 2);
						Invalidate(rr);
						if( !newrect )
						{
							rr.Y      = rcCr.Bottom;
							Invalidate(rr);
						} 
					}

					// New labels at the left and right ends are repainted in bands one step wide
					// below the chart. For example, step 1 at 20 pixels per unit gives 20-pixel
					// bands.
					if( newrect )
					{
						rr.Y       = Plot.m_rcChart.bottom + 1;
						rr.Height       = Plot.m_rcControl.bottom - rr.Y ;
						int hw = (int) Math.Abs(axisF.StepSize * axisF.PixelFactor);
						rr.X       = Plot.m_rcControl.left ;
						rr.Width       = Plot.m_rcChart.left + hw - rr.X;
						Invalidate(rr);
						rr.X       = Plot.m_rcChart.right - hw ;
						rr.Width       = Plot.m_rcControl.right - rr.X;
						Invalidate(rr);
					}
				}
				if( isTracking )
				{
					DrawTrackFeedback();
				}
			}
			catch (SecurityException )
			{
				// If the scroll is refused for lack of permission, the whole surface is repainted
				// instead.
				Invalidate();
			}
		}    

		/// <summary>
		/// The fields are in Win32 RECT order, so the struct can be passed by reference to
		/// ScrollWindowEx.
		/// </summary>
		private struct ScrollRect 
		{
			public int Left, Top, Right, Bottom ;
		}
	}
}
