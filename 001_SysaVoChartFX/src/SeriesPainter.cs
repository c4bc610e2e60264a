/*
 * Paints one chart's data series through a per-point loop. It also draws the pieces around the
 * series: point labels, legend markers, zero and limit lines, backgrounds, the axes frame and the
 * 3D walls. The constructor takes a snapshot of the chart settings and adjusts the type mask to
 * fit the gallery. BeginPaint sets the range of series and points and the direction of travel.
 * PaintMarkers then repeats BeginLoop, SelectObjects, PaintCurrentMarker and EndLoop until the
 * m_nValues countdown reaches zero, and the gallery's Paint reports how to advance. EndPaint
 * disposes the pens, brushes and fonts built along the way, and Restore puts back the Y axis style
 * that the Bubbles setup changed.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Text;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	#region Marker class

	internal sealed partial class SeriesPainter : SysaVo.ChartFX.Base.PaintMarkBase
	{
		/// <summary>
		/// Y axis style flags read in the constructor before the Bubbles branch adds Invert;
		/// Restore writes them back to the chart's Y axis.
		/// </summary>
		public AxisStyle SavedAxisStyle;
		/// <summary>
		/// Attributes of the series being painted. The constructor sets this to the same object as
		/// BaseAttributes. It becomes a fresh clone only when series overrides exist, and
		/// SelectPoint clones it again for point overrides.
		/// </summary>
		public SysaVo.ChartFX.Base.AttributesBase PerSeriesAttributes;
		/// <summary>
		/// Clone of the chart's attribute list, made once in the constructor, where its type mask
		/// is adjusted. Without series overrides PerSeriesAttributes is this same object, so
		/// ApplySeriesColor writes colors straight into it.
		/// </summary>
		public SysaVo.ChartFX.Base.AttributesBase BaseAttributes;
		public Chart OwnerChart;
		private ColorPalette m_palette;
		/// <summary>
		/// Colors of the previous marker, compared in SelectObjects to decide whether the brush and
		/// pens must be rebuilt. BeginPaint resets both to Empty so the first point differs from
		/// them.
		/// </summary>
		private Color m_prevMarkerColor = Color.Empty, m_prevMarkerBackColor = Color.Empty;
		/// <summary>
		/// Set true only in BeginPaint's detecting branch, when stacking keeps the series order
		/// from being reversed.
		/// </summary>
		public bool DeferredLabels;
		/// <summary>
		/// Projection swapped out by BeginClusterPaint for 2D-only galleries; null means
		/// EndClusterPaint has nothing to restore.
		/// </summary>
		private I3DX m_px3Dsave = null;

		/// <summary>
		/// bIsDetecting builds a painter for hit detection, which later draws monochrome with no
		/// shadow. bPrepare3D resizes the 3D projection once the setup is done. The projection and
		/// the attribute clone set here are shared by every later paint call.
		/// </summary>
		internal SeriesPainter(Chart chart, bool bIsDetecting, bool bPrepare3D)
		{
			OwnerChart = chart;
			m_scaleInfo = chart.scaleInfo;
			m_palette = chart.palette;
			m_bDetecting = bIsDetecting;
			m_px3D = chart.view3D;

			if (m_scaleInfo.m_bUseXData)
				m_flags |= SysaVo.ChartFX.Base.PaintMarkFlags.UseXData;
			m_cultureInfo = chart.cultureInfo;

			// Only while the incremented counter is at most one does the rest of the setup run;
			// otherwise the painter keeps only the references assigned above.
			++m_nValidated;
			if (m_nValidated > 1)
				return;

			// Snapshots of chart settings; the gallery rules below change these copies, not the
			// chart.
			m_nStackedVal = OwnerChart.list.m_nStacked;
			m_nDepthVal = OwnerChart.depthPercent;
			m_b3DViewVal = m_px3D.Show3DView;
			m_dwTypeExVal = OwnerChart.typeEx;
			m_dwMultiMask = OwnerChart.list.multiMask;

			// All three attribute references start out as one clone, so changes made through any
			// of them below reach the same object.
			BaseAttributes = OwnerChart.list.GetClone();
			PerSeriesAttributes = BaseAttributes;
			m_attributesThis = BaseAttributes;
			// Marker size is converted from screen to printer units once, here;
			// LoadSeriesAttributes converts only a size that a series override sets.
			m_attributesThis.m_nMarkerSize = (short)XScrToPrn(m_attributesThis.m_nMarkerSize);

			// typed data to be used in the MarkPaintCode
			ChartData data = OwnerChart.data;
			// Typed data and axes cached for the gallery paint code, which reads these protected
			// fields.
			m_data = data;
			m_axis = m_attributesThis.m_axis;
			m_axisX = OwnerChart.axisX;
			m_nSerie = data.seriesCount;
			m_nPoint = data.pointCount;
			// Saved before the Bubbles branch can set Invert on the same axis.
			SavedAxisStyle = OwnerChart.axisY.StyleFlags;

			// Sets m_dwTypeProp, m_bConnected and m_nAccumulate from the gallery properties;
			// m_attributesThis is already non-null, so its Stacked100 setting counts.
			SetTypeFlags(OwnerChart.list.m_dwTypeProp);

			// Galleries without the Pie property drop the Pie bit even if the list had it.
			if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.Pie) == 0)
			{
				AttributesBase sa = BaseAttributes;
				sa.m_dwTypeMask &= ~ChartType.Pie;
			}
			// 2D only galleries never keep the 3D flag
			if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp._2DOnly) != 0)
			{
				AttributesBase sa = BaseAttributes;
				sa.m_dwTypeMask &= ~ChartType._3D;
			}
			// Hi-Low without Z constraint
			if ( (m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.NoZ) != 0 && m_b3DViewVal)
			{
				m_px3D = m_px3D.Clone();
				m_px3D.Show3DView = m_b3DViewVal = false;
			}

			// Clustering, stacking, forced pie and bubble rules apply only when series do not
			// carry their own gallery types.
			if (!IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiType))
			{
				// 3d without clustering
				if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.NoClustering) != 0)
				{
					AttributesBase sa = BaseAttributes;
					sa.m_dwTypeMask &= ~ChartType.Clustered;
				}
				else if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.Clusterizable) != 0
					&& m_nStackedVal == Stacked.None
					&& !IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiStacked))
				{
					AttributesBase sa = BaseAttributes;
					sa.m_dwTypeMask |= ChartType.Clustered;
				}
				// galleries that cannot be stacked
				if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.Stackable) == 0)
					m_nStackedVal = Stacked.None;
				// ComPie and Double Pie gallery
				if ((m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.ForcePie) != 0)
				{
					AttributesBase sa = BaseAttributes;
					sa.m_dwTypeMask |= ChartType.Pie;
				}
				// Bubbles gallery
				if (OwnerChart.list.m_nGallery == Gallery.Bubbles)
				{
					m_px3D = m_px3D.Clone();
					m_px3D.Show3D = true;
					m_px3D.AngleX = 90;
					m_px3D.AngleY = 0;
					m_px3D.Perspective = 0;
					m_px3D.Show3DView = m_b3DViewVal = true;
					AttributesBase sa = BaseAttributes;
					sa.m_dwTypeMask |= ChartType._3D;
					// Depth percent taken from MultiplyDivide of 100 by the control width over its
					// height.
					m_nDepthVal = DrawHelpers.MultiplyDivide(100, m_scaleInfo.m_rcControl.Width, m_scaleInfo.m_rcControl.Height);
					Axis ax = OwnerChart.axisY;
					ax.StyleFlags |= AxisStyle.Invert;
				}
			}
			// Without the 3D bit the projection is replaced by a flat one, whatever the steps
			// above set.
			if ( (BaseAttributes.m_dwTypeMask & ChartType._3D) == 0)
			{
				m_b3DViewVal = false;
				m_px3D = Projection3DFactory.CreateFlat();
			}

			// m_attributesThis is still the shared clone, so the stacking and type mask land in
			// BaseAttributes too.
			m_attributesThis.m_nStacked = m_nStackedVal;
			m_attributesThis.m_dwTypeMask = BaseAttributes.m_dwTypeMask;

			// Detection draws with no shadow and no pictures, forced monochrome and unsmoothed, so
			// DetectCheck can test the detection bitmap for any non-white pixel.
			if (bIsDetecting)
			{
				if (m_px3D.Shadow != Shadow.None)
				{
					m_px3D = m_px3D.Clone();
					m_px3D.Shadow = Shadow.None;
				}
				m_dwMultiMask &= ~SysaVo.ChartFX.Base.MultiFlag.Picture;

				m_dwTypeExVal |= ChartTypeEx.NoSmoothing | ChartTypeEx.Printer | ChartTypeEx.Monochrome;
			}

			if (bPrepare3D)
			{
				this.Prepare3DView();
			}
		}

		/// <summary>
		/// Undoes the Invert flag that the Bubbles setup put on the chart's Y axis.
		/// </summary>
		public override void Restore()
		{
			OwnerChart.axisY.StyleFlags = SavedAxisStyle;
		}

		#region methods

		/// <summary>
		/// For 3D charts the projection's z range grows by the depth, in printer units, at both
		/// ends. The view rectangle grows downward and to the left by the same amount before the
		/// view is selected.
		/// </summary>
		internal void Prepare3DView()
		{
			if (IsType(ChartType._3D))
			{
				int depth = XScrToPrn(OwnerChart.depthPixels);

				m_px3D.Resize(ref m_scaleInfo.m_rcControl, -depth, m_scaleInfo.m_zMax + depth, 1);
				RECT rcView = m_scaleInfo.m_rcChart;
				rcView.bottom += depth;
				rcView.left -= depth;
				m_px3D.SelectView(ref m_scaleInfo.m_rcControl, ref rcView, -depth, m_scaleInfo.m_zMax + depth);
			}
		}

		/// <summary>
		/// With bAxis false it only sets the full series range and points 0 to m_nNumMark-1 and
		/// reports true. With bAxis true it computes the visible point window, the traversal
		/// direction and the starting cluster, and skips to the first visible series. It returns
		/// false when nothing is to be painted.
		/// </summary>
		public override bool BeginPaint(bool bAxis)
		{
			m_bAxis = bAxis;
			m_rcChart = (Rectangle)m_scaleInfo.m_rcChart;
			m_bFirst = true;
			m_nOldSer = m_nOldVal = -1;
			DeferredLabels = false;

			if (!bAxis)
			{	// We are working with the chart
				m_nFirstSer = m_scaleInfo.m_nFirstSer;
				m_nLastSer = m_scaleInfo.m_nLastSer;
				m_nFirstVal = 0;
				m_nLastVal = m_scaleInfo.m_nNumMark - 1;
				m_xyIncre = 1;
				m_zIncre = 1;
				return true;
			}

			// We are working with labels
			if (m_scaleInfo.m_nNumMark == 0) return false;
			// Example: m_nNumMark 10, 25 points, scroll 20 gives nMax 5; first value 0 and last
			// value 9 become 20 and min(9,4)+20=24.
			int nMax = Math.Min(m_scaleInfo.m_nNumMark, OwnerChart.data.pointCount - m_scaleInfo.m_nScrollPos);
			m_nFirstSer = m_scaleInfo.m_nFirstSer;
			m_nLastSer = m_scaleInfo.m_nLastSer;
			m_nFirstVal = Math.Min(m_scaleInfo.m_nFirstVal, nMax - 1) + m_scaleInfo.m_nScrollPos;
			m_nLastVal = Math.Min(m_scaleInfo.m_nLastVal, nMax - 1) + m_scaleInfo.m_nScrollPos;
			// An inverted X axis shifts both ends by the number of points outside the window.
			if (OwnerChart.axisX.Inverted)
			{
				m_nFirstVal += m_nPoint - nMax;
				m_nLastVal += m_nPoint - nMax;
			}
			m_xyIncre = m_scaleInfo.m_xyIncre;
			m_zIncre = m_scaleInfo.m_zIncre;
			// Detection walks the points from last to first. Series order is reversed too, unless
			// stacking is on, in which case DeferredLabels is set instead.
			if (m_bDetecting)
			{
				DrawHelpers.SwapInts(ref m_nFirstVal, ref m_nLastVal);
				m_xyIncre = -m_xyIncre;
				if (m_attributesThis.m_nStacked == Stacked.None && !m_scaleInfo.m_bMultiStacked)
				{
					m_zIncre = -m_zIncre;
					DrawHelpers.SwapInts(ref m_nFirstSer, ref m_nLastSer);
				}
				else
					DeferredLabels = true;
			}
			// A forward walk starts at cluster and side 0, a backward one at the last cluster and
			// side.
			m_nCluster = m_zIncre > 0 ? 0 : m_scaleInfo.m_nDepth - 1;
			m_nSide = m_zIncre > 0 ? 0 : m_scaleInfo.m_nSideBySide - 1;
			// Number of series the first series' gallery consumes; UpdateCluster counts this down
			// to find where the next cluster starts.
			m_nThisCluster = OwnerChart.GetSerieAttributes(this, m_nFirstSer, SysaVo.ChartFX.Base.MultiFlag.MultiType).GetRequiredSeriesCount();

			// Find the first visible slice
			m_nCurSer = m_nFirstSer;
			m_nCurVal = m_nFirstVal;
			// Skips invisible series; if the last series is reached without a visible one, nothing
			// is painted.
			while (!OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiVisible).Visible)
			{
				if (m_nCurSer == m_nLastSer) return false;
				m_nCurSer += m_zIncre;
			}

			m_xyValue = m_xyIndex = -1;
			// Gray brush for clipped parts, disposed in EndPaint.
			m_brushClipped = new SolidBrush(Color.Gray);
			// Total loop iterations: visible points times visible series. EndLoop subtracts one
			// per iteration, and PaintMarkers stops at zero.
			m_nValues = nMax * m_scaleInfo.m_nVisibleSeries;

			// X range used by PaintCurrentMarker to flag XY points left or right of the plot.
			OwnerChart.axisX.GetRange(out m_dxMin, out m_dxMax);
			m_prevMarkerColor = Color.Empty;
			m_prevMarkerBackColor = Color.Empty;

			return (m_nValues > 0);
		}

		/// <summary>
		/// The clipped brush is always released. The rest are only released when not detecting,
		/// because SelectObjects and CreatePens return early while detecting.
		/// </summary>
		public override void EndPaint()
		{
			if (m_brushClipped != null)
			{
				m_brushClipped.Dispose();
				m_brushClipped = null;
			}

			if (!m_bDetecting)
			{
				if (m_brushFill != null) m_brushFill.Dispose();
				if (m_fontPoint != null) m_fontPoint.Dispose();
				if (m_penBorder != null) m_penBorder.Dispose();
				if (m_penMarker != null) m_penMarker.Dispose();

				m_udtLabels.Dispose();
				m_udtLabelsInvert.Dispose();
			}
		}

		/// <summary>
		/// Prepares the current series and point. When the series changes, its attributes are
		/// reloaded (unless the gallery colors by point) and accumulators and clip state are reset.
		/// Point overrides are then applied and the value is accumulated. For real painting it also
		/// computes bar width, baseline pixel, X pixel, value pixel and z of the marker.
		/// </summary>
		public override void BeginLoop()
		{
			m_dwMultiMask = OwnerChart.list.multiMask;

			double yval;
			int nAttribSeries = m_nCurSer;
			// Galleries that color by point keep one attribute set; the others reload attributes
			// whenever the series changes.
			if ((m_dwTypeProp & GalleryProp.PointColors) == 0)
			{
				if (m_nCurSer != m_nOldSer)
				{
					m_nClipped = m_nOldClipped = Outside.None;
					m_nHidden = 0;
					LoadSeriesAttributes(nAttribSeries);

					// per point gallery may take the attributes from another series
					if ((m_dwTypeProp & GalleryProp.AttributesPerPoint) != 0)
					{
						int nApplied = (int)m_attributesThis.m_pGalleryType.GetAttr(
							m_attributesThis.m_nGalleryIndex,
							SysaVo.ChartFX.Base.GalleryAttribute.ApplyMarkAttribute,
							0,
							this);
						if (nApplied != nAttribSeries)
						{
							nAttribSeries = nApplied;
							LoadSeriesAttributes(nAttribSeries);
						}
					}
					InitSeriesState(nAttribSeries);
					// Series-percentage accumulation restarts at zero and takes the absolute total
					// of this series.
					if ((m_nAccumulate & ACCUMFLAG.ACCORDING_VISIBLE) != 0)
					{
						m_dAcumMin = m_dAcumMax = 0.0;
						m_dTotalSeries = OwnerChart.data.MaxSeriesAbsSum(m_nCurSer);
					}
				}
			}
			else if (m_nCurSer != m_nOldSer)
			{
				m_dAcumMin = m_dAcumMax = 0.0;
				if ((m_nAccumulate & ACCUMFLAG.ACCORDING_VISIBLE) != 0)
				{	// need the total of each series
					m_dTotalSeries = OwnerChart.data.MaxSeriesAbsSum(m_nCurSer);
				}
			}

			// A connected gallery selects the overrides of the previous point, except on the first
			// point; other galleries select the current point.
			if (!m_bConnected || m_nCurVal != m_nFirstVal)
			{
				SelectPoint(nAttribSeries, m_bConnected ? m_nOldVal : m_nCurVal);
			}

			m_nIndex = OwnerChart.data.GetDataIndex(m_nCurSer, m_nCurVal);
			m_bPaint = true;

			// With no axis pass only the accumulated value is needed, so pixels are not computed.
			if (!m_bAxis)
			{
				SelectAccumulate();
				return;
			}

			m_xyDist = m_scaleInfo.m_xyDist;
			// Spreads the rounding remainder: PixelFactor 10.5 and m_xyDist 10 at point 1 give
			// 10+10=20 against (int)(21+0.5)=21, so this point gets 11 pixels.
			if (m_scaleInfo.m_nRemainder != 0 && (int)(m_nCurVal * OwnerChart.axisX.PixelFactor) + m_scaleInfo.m_xyDist != (int)((m_nCurVal + 1) * OwnerChart.axisX.PixelFactor + 0.5))
			{	// distribute the remainder of the pixel division
				m_xyDist++;
			}

			// Width as a percentage of the slot: a distance of 11 at volume 80 gives 880/100=8
			// pixels.
			m_xyWidth = m_xyDist * m_attributesThis.m_nVolume / 100;
			// A new point restarts the stacks. For 100% stacking the point total is divided by 100
			// unless the Y labels use the percentage format. For example, a total of 200 becomes
			// 2, so a value of 50 later becomes 25.
			if (m_nCurVal != m_nOldVal)
			{
				m_dAcumMin = m_dAcumMax = 0.0;
				if ((m_nAccumulate & ACCUMFLAG.ACCORDING_VISIBLE_X) != 0)
				{
					m_dTotalValue = OwnerChart.data.SumAbsoluteByPoint(m_nCurVal);
					if (OwnerChart.axisY.LabelsFormat.Format != AxisFormat.Percentage)
						m_dTotalValue /= 100;
				}
			}

			// Baseline of the marker: the initial values if the gallery uses them, otherwise the
			// top of the stack of the same sign before this point is added. An empty stack falls
			// back to m_fZero.
			if (OwnerChart.data.iniValues.HasData && (m_dwTypeProp & GalleryProp.UseIniValues) != 0)
			{
				yval = OwnerChart.data.iniValues[m_nIndex];
			}
			else if (OwnerChart.data.values[m_nIndex] >= 0.0)
			{
				yval = m_dAcumMax;
				if (yval == 0.0)
					yval += m_fZero;
			}
			else
			{
				yval = m_dAcumMin;
				if (yval == 0.0)
					yval = m_fZero - yval;
			}

			// Accumulation runs after the baseline was read, so the baseline excludes this point;
			// the baseline is then clamped to the axis range.
			SelectAccumulate();
			if (yval > m_dMax)
				yval = m_dMax;
			else if (yval < m_dMin)
				yval = m_dMin;

			m_xyZero = m_axis.ValueToPixel(yval);

			// Also returns the X value through m_dXValue, for use by the gallery.
			m_xyIndex = GetMarkerPos(m_nIndex, m_nCurSer, m_nCurVal, out m_dXValue);

			// Hidden-point countdown. For example, with connected point 4 hidden, m_nHidden
			// becomes 2; point 5 lowers it to 1 and is not painted, and point 6 reaches 0 and is
			// painted.
			if (m_nHidden != 0)
				--m_nHidden;

			if (OwnerChart.data.IsHiddenValue(m_nIndex))
			{
				// A hidden value is placed at the minimum pixel so segments into it have a defined
				// end.
				m_xyValue = m_scaleInfo.m_xyMin;
				if (m_bConnected && m_nHidden == 0) m_nHidden = 2;
				else ++m_nHidden;
			}
			else
			{
				m_xyValue = m_axis.ValueToPixel(m_dValue);
			}
			m_bPaint = m_bPaint && m_nHidden == 0;
			// Centers the marker depth in its cluster slot: cluster 1, m_zDist 20 and m_zWidth 16
			// give z = 20 + 2 = 22.
			m_p3DMarker.z = m_nCluster * m_scaleInfo.m_zDist + (m_scaleInfo.m_zDist - m_zWidth) / 2;
		}

		/// <summary>
		/// Advances to the next iteration as the gallery asked. A series step moves by m_zIncre and
		/// wraps to the first series on the next point. It keeps going past hidden series and, in
		/// multi-type charts, past series whose gallery or cluster differs from the current one. A
		/// point step moves along the points and, after the last point, goes to the next visible
		/// series.
		/// </summary>
		public override void EndLoop(int nChangeSeries, int nChangePoint)
		{
			m_nOldSer = m_nCurSer;
			m_nOldVal = m_nCurVal;

			if (nChangeSeries != 0)
			{
				bool bIsDifferentGallery;
				bool bNotLastVal = false;
				bool bFirst;
				Gallery MarkerAppearance;
				// Cluster at entry, compared after UpdateCluster to detect that the series left
				// the current cluster.
				int nMarkAttributesClusterIndex = m_nCluster;	// index for markattributes parent of the cluster

				do
				{
					bFirst = false;
					if (m_nCurSer == m_nLastSer)
					{
						m_nCurSer = m_nFirstSer;
						// Only wrapping before the last point moves on to the next point and
						// resets cluster, side and cluster count.
						if (m_nCurVal != m_nLastVal)
						{
							bNotLastVal = true;
							m_nCurVal += m_xyIncre;
							m_nCluster = m_zIncre > 0 ? 0 : m_scaleInfo.m_nDepth - 1;
							m_nSide = m_zIncre > 0 ? 0 : m_scaleInfo.m_nSideBySide - 1;
							m_nThisCluster = OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiType).GetRequiredSeriesCount();
						}
					}
					else
					{
						bFirst = true;
						m_nCurSer += m_zIncre;
					}
					bool bVisible = OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiVisible).Visible;

					MarkerAppearance = OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiType).Gallery;

					// invisible series, look for the next visible one
					if (IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiVisible) && !bVisible)
					{
						bIsDifferentGallery = false;
					}
					else
					{	// Only once per checked series
						// UpdateCluster runs only on a forward series step, not on a wrap to the
						// first series.
						if (bFirst) UpdateCluster();

						bIsDifferentGallery = !IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiType) || m_attributesThis.m_nGallery == MarkerAppearance && nMarkAttributesClusterIndex == m_nCluster;
						// On the last point with no wrap, a skipped series ends the search with
						// the point reset to the first value.
						if(!bIsDifferentGallery && !bNotLastVal && m_nCurVal == m_nLastVal)
						{
							m_nCurVal = m_nFirstVal;
							break;
						}
					}
				}
				while (!bIsDifferentGallery);
			}

			if (nChangePoint != 0)
			{
				// After the last point of a series the walk moves to the next visible series,
				// stopping at the last series, and starts again at the first point.
				if(m_nCurVal == m_nLastVal)
				{
					if (m_nCurSer != m_nLastSer)
					{
						m_nCurVal = m_nFirstVal;
						do
						{
							m_nCurSer += m_zIncre;
						}
						while (m_nCurSer != m_nLastSer && (IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiVisible) && !OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiVisible).Visible));
						UpdateCluster();
					}
				}
				else
				{
					m_nCurVal += m_xyIncre;
				}
			}
			// One iteration used, whichever branch ran.
			m_nValues--;
		}

		/// <summary>
		/// Counts down the series left in the current cluster. At zero it decides from stacking and
		/// gallery whether the new series starts a separate cluster. A separate cluster clears the
		/// stacks and moves the cluster index, or the side index for side-by-side galleries.
		/// Without multi-stacking, any unstacked chart separates every time.
		/// </summary>
		private void UpdateCluster()
		{
			if (--m_nThisCluster != 0) return;
			bool bSepCluster, bNewStacked, bNewMultiStacked;
			// The series just left, one step back in the current direction.
			int nParentSerie = m_nCurSer - m_zIncre;
			SeriesAttributes t = OwnerChart.GetSerieAttributes(this, nParentSerie, SysaVo.ChartFX.Base.MultiFlag.MultiType);
			Gallery galParent = t.Gallery;
			SysaVo.ChartFX.Base.GalleryProp dwTypeParent = t.GalleryProperties;

			SeriesAttributes seri = OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiType);
			Gallery gallery = seri.Gallery;

			SysaVo.ChartFX.Base.GalleryProp dwTypeThis = seri.GalleryProperties;

			if (m_scaleInfo.m_bMultiStacked)
			{
				bNewStacked = OwnerChart.GetSerieAttributes(this, m_nCurSer, SysaVo.ChartFX.Base.MultiFlag.MultiStacked).Stacked && ((dwTypeThis & GalleryProp.Stackable) != 0);
				// Walking backward, the previous series' own stacked flag decides; walking
				// forward, the current series' flag does.
				if (m_zIncre < 0)
				{
					bNewMultiStacked = OwnerChart.GetSerieAttributes(this, nParentSerie, SysaVo.ChartFX.Base.MultiFlag.MultiStacked).Stacked && ((dwTypeParent & GalleryProp.Stackable) != 0);
					bSepCluster = !bNewMultiStacked || (dwTypeThis & GalleryProp.Stackable) == 0 || (galParent != gallery);
				}
				else
				{
					bSepCluster = !bNewStacked || ((dwTypeParent & GalleryProp.Stackable) == 0) || (galParent != gallery);
				}
			}
			else
			{
				bNewStacked = (m_attributesThis.m_nStacked != Stacked.None);
				bSepCluster = !bNewStacked;
			}

			if (bSepCluster)
				m_dAcumMin = m_dAcumMax = 0.0;
			// Reloaded from the new series so the next countdown covers its gallery's needs.
			m_nThisCluster = seri.GetRequiredSeriesCount();

			if (bSepCluster)
			{
				if (IsType(ChartType.Clustered))
					m_nCluster += m_zIncre;
				else if (!IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiType) || (dwTypeParent & GalleryProp.SideBySide) != 0)
					m_nSide += m_zIncre;
			}
		}

		/// <summary>
		/// Runs the whole per-point loop with detection off. It keeps the graphics clip, builds a
		/// clip region widened by m_zDesp upward and to the right, and restores the original clip
		/// afterwards.
		/// </summary>
		internal void PaintMarkers(SysaVo.ChartFX.Base.IGraphicsEx gx)
		{
			int nChangeSeries = 0;
			int nChangePoint = 1;

			m_bDetecting = false;
			System.Drawing.Rectangle rcInflate = new System.Drawing.Rectangle(m_rcChart.X, m_rcChart.Y, m_rcChart.Width, m_rcChart.Height);
			rcInflate.Width	+= m_scaleInfo.m_zDesp;
			rcInflate.Height	+= m_scaleInfo.m_zDesp;
			// Y moves up and Height grows by the same amount, so the bottom edge stays and only
			// the top extends.
			rcInflate.Y	-= m_scaleInfo.m_zDesp;
			m_regionFull = gx.Clip;
			m_regionClip = new Region(rcInflate);

			while (m_nValues != 0)
			{
				BeginLoop();
				SelectObjects();
				PaintCurrentMarker(out nChangeSeries, out nChangePoint);
				EndLoop(nChangeSeries, nChangePoint);
			}

			gx.Clip = m_regionFull;
			if (m_regionFull != null)
				m_regionFull.Dispose();
			m_regionClip.Dispose();
			m_regionClip = null;
			m_regionFull = null;
			// Marker selection -1,-1 tells the projection no point is current.
			m_px3D.SelectMarker(gx, -1, -1);
		}

		/// <summary>
		/// Paints one point. It hides the marker off the marker step, flags the value as outside
		/// the axis ranges, and clips the segment from the previous point. Extra segment pieces are
		/// painted at boundary crossings. The events fire around the gallery's Paint, and
		/// non-connected galleries get their label here.
		/// </summary>
		internal void PaintCurrentMarker(out int nChangeSeries, out int nChangePoint)
		{
			int nOldLastVal, nOldFirstVal, i3, markerStep;
			SysaVo.ChartFX.Base.Outside flOutside = Outside.None;
			bool bIsNull;
			double dValueSaved, dxValue;
			int iTrapped = 0;
			IntPoint[] vt = new IntPoint[3];

			// we call the object marker so it can set a special case marker
			// notice that this is called after the marker type is set
			m_px3D.SelectMarker(m_gx, m_nCurSer, m_nCurVal);

			// The shape is blanked for skipped points and put back at the end, so attributes stay
			// intact for the next point.
			m_nOriginalMarkerShape = m_attributesThis.m_nMarkerShape;
			i3 = m_nCurVal;
			// Marker step examples: step 3, not connected, marks points 2, 5, 8; step -3 shifts
			// the test by 2 and marks 0, 3, 6. Connected galleries with step 3 mark 0, 3, 6, and
			// also drop the marker when the previous point was clipped. A step of 0 acts as 1.
			if (m_attributesThis.m_nMarkerStep < 0)
			{
				markerStep = -m_attributesThis.m_nMarkerStep;
				i3 += markerStep - 1;
			}
			else markerStep = Math.Max(m_attributesThis.m_nMarkerStep, (short)1);

			if (m_bConnected)
			{
				if (m_nClipped != Outside.None || i3 % markerStep != 0)
					m_attributesThis.m_nMarkerShape = MarkerShape.None;
			}
			else if ((i3 + 1) % markerStep != 0)
				m_attributesThis.m_nMarkerShape = MarkerShape.None;

			bIsNull = OwnerChart.data.IsHiddenValue(m_nIndex);
			int nDummySeries, nDummyPoint;
			if ( ! bIsNull )
			{
				// A negative factor means an inverted axis, so below the minimum is reported as
				// top instead of bottom.
				if (m_dValue < m_dMin)
					flOutside |= m_dFactor < 0 ? Outside.Bottom : Outside.Top; // invert Y axis
				if (m_dValue > m_dMax)
					flOutside |= m_dFactor < 0 ? Outside.Top : Outside.Bottom; // invert Y axis

				// XY Data
				if (m_scaleInfo.m_bUseXData)
				{
					dxValue = OwnerChart.data.xValues[m_nIndex];
					if (dxValue < m_dxMin)
						flOutside |= OwnerChart.axisX.PixelFactor < 0 ? Outside.Right : Outside.Left; // invert X-Axis
					if (dxValue > m_dxMax)
						flOutside |= OwnerChart.axisX.PixelFactor < 0 ? Outside.Left : Outside.Right; // invert X-Axis
				}

				// Clipping is skipped for NoClip galleries and just after two or more hidden
				// points, when there is no segment to clip.
				if ( (m_dwTypeProp & GalleryProp.NoClip) == 0 && m_nOldHidden < 2 )
				{
					RECT rcChart = new SysaVo.ChartFX.Base.RECT(m_scaleInfo.m_xyXMin, m_scaleInfo.m_xyMin,
										m_scaleInfo.m_xyXMax, m_scaleInfo.m_xyMax);
					RECT rcLine = new SysaVo.ChartFX.Base.RECT(m_xyLastIndex, m_xyLastValue, m_xyIndex, m_xyValue);
					ClipSegment(ref rcChart, ref rcLine, m_scaleInfo.m_iXsig,
						m_scaleInfo.m_iSig, m_bConnected && m_nCurVal != m_nFirstVal && m_attributesThis.m_nStacked == Stacked.None
						&& (m_dwTypeProp & GalleryProp.FastMode) == 0,
						m_scaleInfo.m_bUseXData, flOutside,
						m_nClipped, ref vt, ref iTrapped);
				}
			}

			// Current unclipped pixels become the start of the next point's segment.
			m_xyLastValue = m_xyValue;
			m_xyLastIndex = m_xyIndex;
			m_nOldClipped = m_nClipped;

			nOldFirstVal = m_nFirstVal;

			// The segment crossed the plot edge. The piece up to the first crossing vertex is
			// painted with m_dValue set to double.MaxValue and the last-value and first-value
			// bounds moved one step, so the gallery treats it as an inner point. A second crossing
			// adds a piece with no clip flags, and then the saved values come back.
			if (iTrapped > 1)
			{
				dValueSaved = m_dValue;
				m_dValue = double.MaxValue;
				nOldLastVal = m_nLastVal;
				m_nLastVal += m_nLastVal > m_nFirstVal ? 1 : -1;
				bool OldPaint = m_bPaint;
				m_bPaint = (m_nClipped & (Outside.Left | Outside.Right)) == 0;
				m_xyIndex = vt[0].X;
				m_xyValue = vt[0].Y;
				GetPointPos();
				PaintGalleryMarker(out nDummySeries, out nDummyPoint);
				m_nFirstVal += m_nLastVal > m_nFirstVal ? -1 : 1;
				m_bPaint = OldPaint;
				m_nOldClipped = Outside.Top;

				if (iTrapped > 2)
				{
					m_nClipped = Outside.None;
					m_xyIndex = vt[1].X;
					m_xyValue = vt[1].Y;
					GetPointPos();
					PaintGalleryMarker(out nDummySeries, out nDummyPoint);
				}
				m_dValue = dValueSaved;
				m_nLastVal = nOldLastVal;
			}

			// The last vertex is the clamped endpoint, so the gallery paints toward the plot edge;
			// with no vertices, an out-of-range point is not painted at all.
			if (iTrapped != 0)
			{
				m_xyIndex = vt[iTrapped - 1].X;
				m_xyValue = vt[iTrapped - 1].Y;
			}
			else if (flOutside != Outside.None && (m_dwTypeProp & SysaVo.ChartFX.Base.GalleryProp.NoClip) == 0)
			{
				m_bPaint = false;
			}

			// From here on m_nClipped holds this point's flags, read as the previous point's on
			// the next call.
			m_nClipped = flOutside;

			// A handled pre-paint event only stops the painting; the after-paint event still fires
			// with the projected point.
			bool bFire = IsType(ChartType.Events) && !m_bDetecting && !bIsNull;
			PaintMarkerEventArgs pme = null;
			if (bFire)
			{
				// Fire PrePaint Marker event
				pme = new PaintMarkerEventArgs(m_gx.Graphics, m_nCurSer, m_nCurVal, new System.Drawing.Point(0, 0));
				OwnerChart.OnPrePaintMarker(pme);
				if (pme.isHandled)
					m_bPaint = false;
			}

			GetPointPos();
			PaintGalleryMarker(out nChangeSeries, out nChangePoint);

			// Restores the first-value bound and the unclipped pixels. The label position comes
			// from m_p3DMarker as GetPointPos left it.
			m_nFirstVal = nOldFirstVal;
			m_nOldHidden = m_nHidden;
			m_xyIndex = m_xyLastIndex;
			m_xyValue = m_xyLastValue;
			System.Drawing.Point p2D = m_px3D.Proyect(ref m_p3DMarker);
			if (!m_bConnected && !bIsNull)
			{
				ShowPointLabel(ref p2D, false);
			}
			m_attributesThis.m_nMarkerShape = m_nOriginalMarkerShape;

			if (bFire)
				OwnerChart.OnPaintMarker(new PaintMarkerEventArgs(m_gx.Graphics, m_nCurSer, m_nCurVal,
										new System.Drawing.Point(p2D.X, p2D.Y)));
		}

		/// <summary>
		/// Hands the point to the gallery, which reports through the two outs how EndLoop should
		/// advance; m_bFirst is true only until its first call.
		/// </summary>
		internal void PaintGalleryMarker(out int nChangeSeries, out int nChangePoint)
		{
			m_attributesThis.m_pGalleryType.Paint(m_attributesThis.m_nGalleryIndex, this, out nChangeSeries, out nChangePoint);
			m_bFirst = false;
		}
		#endregion

		#region inherited from PaintMarkBase

		/// <summary>
		/// Draws a point label when labels are on and the point is not clipped or being detected.
		/// Centered labels of initial-value galleries sit halfway between baseline and point.
		/// Negative values on a zero baseline get mirrored offsets and flipped alignment, kept in a
		/// lazily built DrawText.
		/// </summary>
		public override void ShowPointLabel(ref System.Drawing.Point p2D, bool bDelayedLabel)
		{
			if (!IsType(ChartType.Labels) || m_nClipped != Outside.None || m_bDetecting)
				return;
			if (!m_bConnected && (m_dwTypeProp & GalleryProp.UseIniValues) != 0
				&& (m_attributesThis.m_wLabelAlign & DT.VCENTER) != 0
				&& (m_attributesThis.m_wLabelAlign & DT.CENTER) != 0)
			{
				Point3D p3d = new Point3D();
				p3d.z = m_p3DMarker.z;
				Point p;
				if (m_scaleInfo.m_bHorizontal)
				{
					// center between the initial value and the data point
					p3d.y = m_p3DMarker.y;
					p3d.x = m_xyZero;

					p = m_px3D.Proyect(ref p3d);
					// Example: a point at X 300 with the baseline projecting to 100 puts the label
					// at 200.
					p.X = (p2D.X + p.X)/2;
				}
				else
				{
					p3d.x = m_p3DMarker.x;
					p3d.y = m_xyZero;

					p = m_px3D.Proyect(ref p3d);
					p.Y = (p2D.Y + p.Y)/2;
				}
				p2D.X = p.X;
				p2D.Y = p.Y;
			}

			int nXLabelOffset = m_xLabelOffset + m_xLabelUserOffset;
			int nYLabelOffset = m_yLabelOffset + m_yLabelUserOffset;
			// if delayed, we have to change the current point temporarily
			int nOldVal;

			double dValue;
			int nIndex;
			nOldVal = m_nCurVal;
			// A delayed label uses the previous point, so m_nCurVal is switched for the formatting
			// and restored on every return.
			if (bDelayedLabel)
			{
				nIndex = OwnerChart.data.GetDataIndex(m_nCurSer, m_nOldVal);
				m_nCurVal = m_nOldVal;
			}
			else
			{
				nIndex = m_nIndex;
			}

			dValue = OwnerChart.data.values[nIndex];
			// A value equal to this constant gets no label.
			if (dValue == 1e108)
			{
				m_nCurVal = nOldVal;
				return;
			}

			if (dValue < 0 && m_fZero == 0)
			{
				if (m_scaleInfo.m_bHorizontal)
				{
					p2D.Y += nYLabelOffset;
					p2D.X -= nXLabelOffset;
				}
				else
				{
					p2D.Y -= nYLabelOffset;
					p2D.X += nXLabelOffset;
				}
				// Built once while empty; the angle is stored in tenths of a degree, as
				// DrawText.FromDT takes it.
				if (m_udtLabelsInvert.IsEmpty)
				{
					DT udtLabelAlign = m_wLabelAlign;
					int nLabelAngle = m_attributesThis.m_nLabelAngle * 10;
					if (m_scaleInfo.m_bHorizontal)
					{
						// Horizontal charts swap left and right unless centered; vertical charts
						// swap top and bottom unless vertically centered.
						if ((m_wLabelAlign & DT.CENTER) == 0)
						{
							udtLabelAlign &= ~DT.HORIZONTAL;
							if ((m_wLabelAlign & DT.RIGHT) != 0)
								udtLabelAlign |= DT.LEFT;
							else udtLabelAlign |= DT.RIGHT;
						}
					}
					else if ((m_wLabelAlign & DT.VCENTER) == 0)
					{
						udtLabelAlign &= ~DT.VERTICAL_ALIGNMENT;
						if ((m_wLabelAlign & DT.BOTTOM) != 0)
							udtLabelAlign |= DT.TOP;
						else udtLabelAlign |= DT.BOTTOM;
					}
					m_udtLabelsInvert = DrawText.FromDT(
						m_attributesThis.m_clrLabel,
						DT.NOCLIP | DT.SINGLELINE | udtLabelAlign,
						nLabelAngle,
						nLabelAngle);
				}
				m_attributesThis.m_axis.ShowPointLabel(this, dValue, ref p2D, ref m_udtLabelsInvert);
			}
			else
			{
				p2D.Y += nYLabelOffset;
				p2D.X += nXLabelOffset;
				m_attributesThis.m_axis.ShowPointLabel(this, dValue, ref p2D, ref m_udtLabels);
			}

			m_nCurVal = nOldVal;
		}

		/// <summary>
		/// Returns the X pixel of a point: from XY data if used, else from the point index measured
		/// from BaseMin, or from BaseMax on a reversed axis. ShowPointsBetween moves it half a
		/// unit, so BaseMin 1 at point 2 gives 3.5.
		/// </summary>
		public override int GetMarkerPos(int dataIndex, int series, int point, out double dataValue)
		{
			Axis ax = OwnerChart.axisX;
			if ((m_flags & Base.PaintMarkFlags.UseXData) != 0)
			{
				dataValue = OwnerChart.data.xValues[dataIndex];
			}
			else if ((ax.StyleFlags & AxisStyle.Reverse) != 0)
			{
				dataValue = ax.BaseMax + point + 1.0;
				if ((m_dwTypeProp & GalleryProp.ShowPointsBetween) != 0)
				{
					dataValue -= 0.5;
				}
			}
			else
			{
				dataValue = point + ax.BaseMin;
				// bar charts are drawn in the middle of the point
				if ((m_dwTypeProp & GalleryProp.ShowPointsBetween) != 0)
				{
					dataValue += 0.5;
				}
			}

			return ax.ValueToPixel(dataValue);
		}

		/// <summary>
		/// Clips the segment from the previous pixel to the current one against the plot rectangle
		/// and fills vt with the vertices to paint, ending with the endpoint clamped inside.
		/// Coordinates are multiplied by the axis signs so comparisons run in one direction, and
		/// the signs are applied again at the end.
		/// </summary>
		internal void ClipSegment(ref RECT rcChart, ref RECT rcLine, int nXSig,
				int nYSig, bool bConnected, bool bUseXData,
				Outside flOutside, Outside flClipped, ref IntPoint[] vt, ref int iTrapped)
		{
			rcChart.left *= nXSig;
			rcChart.top *= nYSig;
			rcChart.right *= nXSig;
			rcChart.bottom *= nYSig;

			rcLine.left *= nXSig;
			rcLine.top *= nYSig;
			rcLine.right *= nXSig;
			rcLine.bottom *= nYSig;

			if (bConnected)
			{
				int lFirstVertex, lSecondVertex;
				RECT rcSegment;
				Outside flCombined = flOutside | flClipped;
				// both ends beyond the same lateral side
				if ((flCombined & (Outside.Left | Outside.Right)) != 0
					&& (flOutside & (Outside.Left | Outside.Right)) == (flClipped & (Outside.Left | Outside.Right)))
					return;
				if (flOutside == flClipped && (flCombined & (Outside.Top | Outside.Bottom)) == 0)
					return;

				lFirstVertex = Math.Min(rcLine.top, rcLine.bottom);
				lSecondVertex = Math.Max(rcLine.top, rcLine.bottom);

				// Bounding box of the segment cut to the plot; the +1 on right and bottom makes
				// the edges inclusive.
				rcSegment.left = Math.Max(rcChart.left, Math.Min(rcLine.left, rcLine.right));
				rcSegment.top = Math.Max(rcChart.top, lFirstVertex);
				rcSegment.right = Math.Min(rcChart.right, Math.Max(rcLine.left, rcLine.right)) + 1;
				rcSegment.bottom = Math.Min(rcChart.bottom, lSecondVertex) + 1;

				// The boundary helpers take vt and iTrapped by reference, and the count they leave
				// decides where the endpoint goes.
				if (!rcSegment.IsEmpty())
				{
					if ((flCombined & Outside.Top) != 0)
						CrossHorizontalBoundary(ref rcLine, ref rcSegment, ref vt, ref iTrapped, rcChart.top);
					if ((flCombined & Outside.Bottom) != 0)
						CrossHorizontalBoundary(ref rcLine, ref rcSegment, ref vt, ref iTrapped, rcChart.bottom);
				}

				// points outside the lateral sides
				if (bUseXData)
				{
					// For the side crossings the vertical extent goes back to the segment's full
					// span.
					if ((flCombined & (Outside.Top | Outside.Bottom)) != 0)
					{
						rcSegment.top = lFirstVertex;
						rcSegment.bottom = lSecondVertex + 1;
					}
					if ((flCombined & Outside.Left) != 0)
						CrossVerticalBoundary(ref rcLine, ref rcSegment, ref vt, ref iTrapped, rcChart.left);
					if ((flCombined & Outside.Right) != 0)
						CrossVerticalBoundary(ref rcLine, ref rcSegment, ref vt, ref iTrapped, rcChart.right);
				}
			}

			// With two crossings, the one nearer the segment's start X comes first.
			if (iTrapped == 2 && Math.Abs(vt[0].X - rcLine.left) > Math.Abs(vt[1].X - rcLine.left))
			{
				// the vertex closer to the start goes first
				DrawHelpers.SwapInts(ref vt[0].X, ref vt[1].X);
				DrawHelpers.SwapInts(ref vt[0].Y, ref vt[1].Y);
			}

			// the last one is the one we are going to draw
			vt[iTrapped].X = rcLine.right;
			vt[iTrapped].Y = rcLine.bottom;
			iTrapped = iTrapped + 1;

			for (int i = 0; i < iTrapped; i++)
			{
				if (vt[i].X < rcChart.left)
					vt[i].X = rcChart.left;
				else if (vt[i].X > rcChart.right)
					vt[i].X = rcChart.right;
				if (vt[i].Y < rcChart.top)
					vt[i].Y = rcChart.top;
				else if (vt[i].Y > rcChart.bottom)
					vt[i].Y = rcChart.bottom;

				vt[i].X *= nXSig;
				vt[i].Y *= nYSig;
			}
		}

		/// <summary>
		/// Maps index and value pixels to screen x and y; horizontal charts put the value on x.
		/// </summary>
		public override void GetPointPos()
		{
			if (m_scaleInfo.m_bHorizontal)
			{
				m_p3DMarker.x = m_xyValue;
				m_p3DMarker.y = m_xyIndex;
			}
			else
			{
				m_p3DMarker.x = m_xyIndex;
				m_p3DMarker.y = m_xyValue;
			}
		}

		/// <summary>
		/// Sets m_dValue. Without accumulation it is the raw value. With accumulation the value has
		/// hidden points handled by NoHiddenValue, is made absolute for ForcePositive, and is
		/// divided by the total for percentages. It is then added to the negative or positive
		/// stack: values 3, -2, 4 at one point give 3, -2 and 7.
		/// </summary>
		private void SelectAccumulate()
		{
			if (m_nAccumulate == ACCUMFLAG.DONT_ACCUMULATE)
				m_dValue = OwnerChart.data.values[m_nIndex];
			else
			{
				m_dMarkerValue = OwnerChart.data.NoHiddenValue(m_nIndex);
				if ((m_dwTypeProp & GalleryProp.ForcePositive) != 0)
				{
					m_dMarkerValue = Math.Abs(m_dMarkerValue);
				}
				// Percentage Stacked handling
				if ((m_nAccumulate & ACCUMFLAG.PERCENTAGE) != 0 && m_dTotalValue != 0)
				{
					m_dMarkerValue /= m_dTotalValue;
				}
				if (m_dMarkerValue < 0)
				{
					m_dAcumMin += m_dMarkerValue;
					m_dValue = m_dAcumMin;
				}
				else
				{
					m_dAcumMax += m_dMarkerValue;
					m_dValue = m_dAcumMax;
				}
			}
		}

		#region set graphics state to paint and detect
		/// <summary>
		/// Sets up one gallery block. XY data is used only when X values exist and the gallery
		/// supports them. A 2D-only gallery in a 3D chart gets a flat projection with the 3D bit
		/// cleared. EndClusterPaint must follow to restore both.
		/// </summary>
		internal void BeginClusterPaint()
		{
			m_px3Dsave = null;
			if (OwnerChart.data.xValues.HasData && ((m_dwTypeProp & GalleryProp.UseXData) != 0))
			{
				m_flags |= Base.PaintMarkFlags.UseXData;
			}
			else
			{
				m_flags &= ~Base.PaintMarkFlags.UseXData;
			}
			// 2D only galleries are painted without the 3D projection
			if ((m_dwTypeProp & GalleryProp._2DOnly) != 0 && IsType(ChartType._3D))
			{
				m_px3Dsave = m_px3D;
				m_px3D = Projection3DFactory.CreateFlat();
				AttributesBase sa = m_attributesThis;
				sa.m_dwTypeMask &= ~ChartType._3D;
			}
		}

		internal void EndClusterPaint()
		{
			if (m_px3Dsave != null)
			{
				// restore 3d data Type flag
				AttributesBase sa = m_attributesThis;
				sa.m_dwTypeMask |= ChartType._3D;
				m_px3D = m_px3Dsave;
			}
		}
		#endregion

		/// <summary>
		/// Paints galleries that draw whole series at once. With several clusters and per-point
		/// colors or mixed galleries, each shown series gets its own grid cell, with its label
		/// centered above the cell. Otherwise one cell covers the whole chart.
		/// </summary>
		internal void PaintSeriesLabels(SysaVo.ChartFX.Base.IGraphicsEx gx, LabelList labels)
		{
			int nChangeSeries, nChangePoint;
			Color clrText = IsTypeEx(ChartTypeEx.Monochrome) ? Color.Black : m_scaleInfo.GetElementColor(SysaVo.ChartFX.Base.ElementColor.SeriesLegend, Color.Empty);
			DrawText dt = new DrawText(clrText, StringAlignment.Center, StringAlignment.Near);
			if (m_scaleInfo.m_nDepth > 1
				&& ((m_scaleInfo.m_dwTypeProp & GalleryProp.PointColors) != 0 || IsMulti(SysaVo.ChartFX.Base.MultiFlag.MultiType)))
			{
				// one cell per series
				int nColumns = CalcClusterColumns();
				m_nCurSer = m_scaleInfo.m_nFirstSer;
				int nCell = 0;
				while (m_nCurSer <= m_scaleInfo.m_nLastSer)
				{
					m_nFirstSer = m_nLastSer = m_nCurSer;
					SelectSeries(m_nCurSer);
					// Hidden series take no cell, but the series index still moves on by the count
					// the gallery needs.
					if (!IsType(ChartType.SeriesHidden))
					{
						int nMargin = LayoutCell(nColumns, nCell, m_attributesThis.m_nVolume);
						BeginClusterPaint();
						PaintGalleryMarker(out nChangeSeries, out nChangePoint);
						EndClusterPaint();
						if (labels != null && labels.Count != 0)
						{
							string sLabel = labels[m_nCurSer];
							Point pt = new Point((m_rcChart.Left + m_rcChart.Right) / 2, m_rcChart.Top - nMargin);
							dt.DrawString(gx, m_fontLabels, sLabel, pt);
						}
						nCell++;
					}
					m_nCurSer += m_attributesThis.GetReqSeries();
				}
			}
			else
			{
				m_nCurSer = m_nFirstSer = m_scaleInfo.m_nFirstSer;
				m_nLastSer = m_scaleInfo.m_nLastSer;
				LayoutCell(1, -1, 100);
				SelectSeries(m_nCurSer);
				BeginClusterPaint();
				PaintGalleryMarker(out nChangeSeries, out nChangePoint);
				EndClusterPaint();
			}
			m_px3D.SelectMarker(gx, -1, -1);
			dt.Dispose();
		}

		/// <summary>
		/// Columns = ceil(sqrt(depth * width/height)), then reduced while one column fewer still
		/// holds every cell. Depth 5 in 400x200 gives ceil(sqrt(10))=4 and 2 rows, and 2*3=6 is at
		/// least 5, so 3 columns; 2*2=4 is not, so 3 stays.
		/// </summary>
		internal int CalcClusterColumns()
		{
			double dRatio = (double)m_scaleInfo.m_rcChart.Width / (double)m_scaleInfo.m_rcChart.Height;
			int nColumns = (int)Math.Ceiling(Math.Sqrt(m_scaleInfo.m_nDepth * dRatio));
			int nRows = (m_scaleInfo.m_nDepth + nColumns - 1) / nColumns;
			while (nRows * (nColumns - 1) >= m_scaleInfo.m_nDepth)
				nColumns--;
			return nColumns;
		}

		/// <summary>
		/// Places m_rcChart on one grid cell, shrunk by a margin from the volume. It sets the 3D
		/// depth m_zMax and the projection view for that cell, and reloads the axis range. Cell -1
		/// uses the whole chart with no margin. The vertical margin is returned for placing the
		/// label.
		/// </summary>
		internal int LayoutCell(int nColumns, int nCell, int nVolume)
		{
			int cx, cy, nCol, nRow, nRows, xMargin, yMargin;
			RECT rcView;
			if (nCell >= 0)
			{
				cx = m_scaleInfo.m_rcChart.Width;
				cy = m_scaleInfo.m_rcChart.Height;
				nCol = nCell % nColumns;
				nRow = nCell / nColumns;
				nRows = (m_scaleInfo.m_nDepth + nColumns - 1) / nColumns;
				// Margin per side: width 600, volume 80, 3 columns gives 600*20/600 = 20 pixels.
				xMargin = DrawHelpers.MultiplyDivide(cx, 100 - nVolume, 200 * nColumns);
				yMargin = DrawHelpers.MultiplyDivide(cy, 100 - nVolume, 200 * nRows);
				rcView = new RECT(m_scaleInfo.m_rcChart.left + DrawHelpers.MultiplyDivide(cx, nCol, nColumns),
					m_scaleInfo.m_rcChart.top + DrawHelpers.MultiplyDivide(cy, nRow, nRows),
					m_scaleInfo.m_rcChart.left + DrawHelpers.MultiplyDivide(cx, nCol + 1, nColumns),
					m_scaleInfo.m_rcChart.top + DrawHelpers.MultiplyDivide(cy, nRow + 1, nRows));
				m_rcChart = (Rectangle)rcView;
				m_rcChart.Inflate(-xMargin, -yMargin);
			}
			else
			{
				rcView = m_scaleInfo.m_rcControl;
				m_rcChart = (Rectangle)m_scaleInfo.m_rcChart;
				yMargin = 0;
			}

			if (IsType(ChartType._3D))
			{
				if (m_px3D.Show3DView)
				{
					m_scaleInfo.m_zMax = DrawHelpers.MultiplyDivide(m_rcChart.Width, m_nDepthVal, 100);
				}
				else
				{
					// Without the 3D view, width 300 at depth 50 gives a factor of 0.354,
					// 300-(int)(300.354/1.354)=79, then 79 times 50 over 100, about 39.
					double dFactor = m_nDepthVal * 0.7071 / 100.0;
					int nWidth = m_rcChart.Width;
					m_scaleInfo.m_zMax = DrawHelpers.MultiplyDivide(nWidth - (int)((nWidth + dFactor) / (1.0 + dFactor)), m_nDepthVal, 100);
				}
				RECT rcCell = new RECT(m_rcChart.Left, m_rcChart.Top, m_rcChart.Right, m_rcChart.Bottom);
				m_px3D.SelectView(ref rcView, ref rcCell, 0, m_scaleInfo.m_zMax);
			}
			else
			{
				m_scaleInfo.m_zMax = 0;
			}
			m_attributesThis.m_axis.GetMinMax(out m_dMin, out m_dMax, true);
			return yMargin;
		}

		/// <summary>
		/// Sets up percentage labels: the number format uses the value axis decimals, and the label
		/// list comes from the X axis. When labels are on, the label size is measured from the text
		/// for 100%, with m_nCurVal set to the list's start index during the measurement.
		/// </summary>
		public override void InitPercentageLabel(out SysaVo.ChartFX.Base.PercLabelInfo percLabel)
		{
			percLabel = new SysaVo.ChartFX.Base.PercLabelInfo();
			percLabel.m_sb = new StringBuilder(128);
			percLabel.m_sFormat = "f" + m_axis.GetValueFormat(true).Decimals;
			SysaVo.ChartFX.Base.IAxisBase axis = OwnerChart.axisX;
			percLabel.m_pLabel = axis.GetILabelList(out percLabel.m_nLabelCount);
			if (IsType(ChartType.Labels))
			{
				bool bMultiLine;
				percLabel.m_pLabel.GetTextExtent(m_gx, m_fontLabels, false, out bMultiLine);
				int nOldVal = m_nCurVal;
				if (percLabel.m_pLabel != null)
				{
					try
					{
						m_nCurVal = ((LabelList)percLabel.m_pLabel).startIndex;
					}
					catch (InvalidCastException)
					{
					}
				}
				percLabel.m_szSizeLabel = m_gx.MeasureString(GetPercentageLabel(percLabel, 1.0), m_fontLabels).ToSize();
				m_nCurVal = nOldVal;
			}
		}

		/// <summary>
		/// A custom point label format wins. Otherwise the text is the X label, then with labels on
		/// ": ", the value in parentheses if LabelValues, and the percent. For example, "Q1", 0.25
		/// and one decimal in a period-separator culture give "Q1: 25.0%".
		/// </summary>
		public override string GetPercentageLabel(SysaVo.ChartFX.Base.PercLabelInfo percLabel, double dRel)
		{
			if (OwnerChart.pointLabelFormat != null)
				return m_scaleInfo.GetInfoString(this, OwnerChart.pointLabelFormat, HitType.Point, m_nCurSer, m_nCurVal, SysaVo.ChartFX.Base.GetInfoStringFlag.None, null);

			StringBuilder sb = percLabel.m_sb;
			sb.Length = 0;
			sb.Append(percLabel.m_pLabel[m_nCurVal]);
			if (IsType(ChartType.Labels))
			{
				if (sb.Length != 0)
					sb.Append(": ");
				if (IsType(ChartType.LabelValues))
				{
					sb.Append(" (");
					sb.Append(m_attributesThis.m_axis.GetValueFormat(true).FormatNumber(m_dMarkerValue));
					sb.Append(") ");
				}
				dRel *= 100.0;
				sb.Append(dRel.ToString(percLabel.m_sFormat, m_cultureInfo));
				sb.Append("%");
			}
			return sb.ToString();
		}

		/// <summary>
		/// A fresh clone takes the series overrides; it replaces the current attributes only when
		/// Apply reports a change.
		/// </summary>
		internal void ApplyOverrides(int nSeries)
		{
			if (OwnerChart.seriesOverrides != null)
			{
				PerSeriesAttributes = BaseAttributes.GetClone();
				if (OwnerChart.seriesOverrides.Apply(nSeries, PerSeriesAttributes))
				{
					m_attributesThis = PerSeriesAttributes;
					SetTypeFlags(m_attributesThis.m_dwTypeProp);
				}
			}
			if ((m_nAccumulate & ACCUMFLAG.ACCORDING_VISIBLE) != 0)
			{
				m_dAcumMin = m_dAcumMax = 0.0;
				m_dTotalSeries = OwnerChart.data.MaxSeriesAbsSum(m_nCurSer);
			}
		}

		/// <summary>
		/// Loads a series' attributes. With series overrides each series gets a fresh clone,
		/// colored before the overrides so an override color wins, and loses stacking if its
		/// gallery cannot stack. Without overrides the shared base object is recolored in place.
		/// The value axis is taken from the result.
		/// </summary>
		internal void LoadSeriesAttributes(int nSeries)
		{
			if (OwnerChart.seriesOverrides != null)
			{
				PerSeriesAttributes = BaseAttributes.GetClone();
				if (!IsType(ChartType.MultipleColors))
					ApplySeriesColor(nSeries);
				// The clone already holds a printer-unit size; only a size changed by an override
				// is converted.
				short nBaseMarkerSize = PerSeriesAttributes.m_nMarkerSize;
				OwnerChart.seriesOverrides.Apply(nSeries, PerSeriesAttributes);
				// A fresh clone already holds the printer-unit marker size, so only a size set
				// by an override is converted to printer units here.
				if (PerSeriesAttributes.m_nMarkerSize != nBaseMarkerSize)
					PerSeriesAttributes.m_nMarkerSize = (short)XScrToPrn(PerSeriesAttributes.m_nMarkerSize);
				if ((PerSeriesAttributes.m_dwTypeProp & GalleryProp.Stackable) == 0)
					PerSeriesAttributes.m_nStacked = Stacked.None;
			}
			else if (!IsType(ChartType.MultipleColors))
			{
				ApplySeriesColor(nSeries);
			}
			m_attributesThis = PerSeriesAttributes;
			SetTypeFlags(m_attributesThis.m_dwTypeProp);
			m_axis = m_attributesThis.m_axis;
		}

		/// <summary>
		/// Prepares series-level state after the attributes load. It forces a brush and pen
		/// rebuild, reads the axis range and baseline, settles the marker shape and z width, and
		/// sets up the label font.
		/// </summary>
		internal void InitSeriesState(int nSeries)
		{
			m_dwMultiMask |= MultiFlag.Color | MultiFlag.BorderColor;
			if (m_bAxis)
			{
				m_axis.GetMinMax(out m_dMin, out m_dMax, true);
				m_dFactor = m_axis.Factor;
				// Example: range -5 to 10 with ForceZero gives baseline 0; range 2 to 10 gives 2.
				if ((m_axis.Style & AxisStyle.ForceZero) != 0 && m_dMin <= 0.0 && m_dMax >= 0.0)
					m_fZero = 0.0;
				else
					m_fZero = m_dMin;
			}
			// No markers for galleries without them; otherwise the chart-wide shape unless shapes
			// vary per series.
			if ((m_dwTypeProp & GalleryProp.Markers) == 0)
				m_attributesThis.m_nMarkerShape = MarkerShape.None;
			else if (!IsMulti(MultiFlag.MarkerShape))
				m_attributesThis.m_nMarkerShape = OwnerChart.list.m_nMarkerShape;

			if (IsMulti(MultiFlag.MultiType))
				m_bFirst = true;

			if (m_scaleInfo.m_nDepth > 1)
				m_zWidth = m_scaleInfo.m_zDist * m_attributesThis.m_nVolume / 100;
			else
				m_zWidth = m_scaleInfo.m_zDist;

			bool bForceFont = (m_dwTypeProp & (GalleryProp.PointColors | GalleryProp.LabelFont)) != 0;
			// With point overrides the font is set in SelectPoint instead, unless the gallery
			// forces it here.
			if (OwnerChart.pointOverrides == null || bForceFont)
				InitLabelFont(bForceFont);
		}

		/// <summary>
		/// Attribute load first, then the state that depends on it.
		/// </summary>
		public override void SelectSeries(int nSeries)
		{
			LoadSeriesAttributes(nSeries);
			InitSeriesState(nSeries);
		}

		/// <summary>
		/// Applies per-point color and overrides. Colors come from m_nCurVal, not nPoint. Point
		/// overrides clone the series attributes on every call, and a change to NoBorders or
		/// ColorLine forces the border pen to be rebuilt. Returns true only when point overrides
		/// exist.
		/// </summary>
		public override bool SelectPoint(int nSeries, int nPoint)
		{
			bool bColorEach;
			if ((m_dwTypeProp & GalleryProp.PointColors) == 0)
				bColorEach = IsType(ChartType.MultipleColors);
			else
				bColorEach = true;

			if (bColorEach)
			{
				ApplySeriesColor(m_nCurVal);
				m_dwMultiMask |= MultiFlag.Color | MultiFlag.BorderColor;
			}
			if (OwnerChart.pointOverrides != null)
			{
				m_attributesThis = PerSeriesAttributes.GetClone();
				if (OwnerChart.pointOverrides.Apply(nSeries, nPoint, m_attributesThis)
					&& ((m_attributesThis.m_dwTypeMask ^ PerSeriesAttributes.m_dwTypeMask) & (ChartType.NoBorders | ChartType.ColorLine)) != 0)
				{
					m_dwMultiMask |= MultiFlag.BorderColor;
				}
				m_nOriginalMarkerShape = m_attributesThis.m_nMarkerShape;
				InitLabelFont(false);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Sets the label color, black in monochrome. The font, alignment and offsets are rebuilt
		/// only on first use or when label settings vary per series. Stacking flips top and bottom;
		/// horizontal charts rotate the alignment. Vertical centering becomes top alignment shifted
		/// up half the font height: height 20 at angle 0 gives y offset -10, at 90 degrees x offset
		/// -10.
		/// </summary>
		internal void InitLabelFont(bool bForce)
		{
			m_attributesThis.m_clrLabel = IsTypeEx(ChartTypeEx.Monochrome) ? Color.Black : m_scaleInfo.GetElementColor(SysaVo.ChartFX.Base.ElementColor.PointLabels, m_attributesThis.m_clrLabel);
			if (bForce || IsType(ChartType.Labels))
			{
				if (m_fontLabels == null || IsMulti(MultiFlag.LabelColor | MultiFlag.LabelFont | MultiFlag.LabelAlign | MultiFlag.LabelAngle))
				{
					int nLabelAngle = m_attributesThis.m_nLabelAngle * 10;
					m_fontLabels = OwnerChart.ScaleFont(m_attributesThis.m_fontLabel);
					int nFontHeight;
					DT align = m_attributesThis.m_wLabelAlign;
					m_cyLabel = nFontHeight = m_gx.GetFontHeight(m_fontLabels);
					if (BaseAttributes.m_nStacked != Stacked.None)
					{
						if ((align & DT.BOTTOM) != 0)
						{
							align &= ~DT.BOTTOM;
						}
						else if ((align & DT.TOP) != 0)
						{
							align |= DT.BOTTOM;
							align &= ~DT.TOP;
						}
						m_cyLabel = -m_cyLabel;
					}
					if (m_scaleInfo.m_bHorizontal)
					{
						// rotate the alignment
						DT alignOld = align;
						// Rotation: center becomes vertical center, right becomes top, otherwise
						// bottom; vertical center becomes center, bottom becomes left, otherwise
						// right.
						align &= ~(DT.HORIZONTAL | DT.VERTICAL_ALIGNMENT);
						if ((alignOld & DT.CENTER) != 0)
							align |= DT.VCENTER;
						else if ((alignOld & DT.RIGHT) != 0)
							align |= DT.TOP;
						else
							align |= DT.BOTTOM;

						if ((alignOld & DT.VCENTER) != 0)
							align |= DT.CENTER;
						else if ((alignOld & DT.BOTTOM) != 0)
							align |= DT.LEFT;
						else
							align |= DT.RIGHT;
					}
					if ((align & DT.VCENTER) != 0)
					{
						align = (align & ~DT.VERTICAL_ALIGNMENT) | DT.TOP;
						if (nLabelAngle != 0)
						{
							double dAngle = DrawHelpers.DegToRad(nLabelAngle / 10.0);
							m_yLabelOffset = (int)(-Math.Cos(dAngle) * nFontHeight / 2.0);
							m_xLabelOffset = (int)(-Math.Sin(dAngle) * nFontHeight / 2.0);
						}
						else
						{
							m_yLabelOffset = -nFontHeight / 2;
							m_xLabelOffset = 0;
						}
					}
					else
					{
						m_yLabelOffset = m_xLabelOffset = 0;
					}
					// User offsets swap axes on horizontal charts, and the Y offset is negated so
					// positive moves up.
					if (m_scaleInfo.m_bHorizontal)
					{
						m_xLabelUserOffset = OwnerChart.pointLabelOffsetY;
						m_yLabelUserOffset = -OwnerChart.pointLabelOffsetX;
					}
					else
					{
						m_xLabelUserOffset = OwnerChart.pointLabelOffsetX;
						m_yLabelUserOffset = -OwnerChart.pointLabelOffsetY;
					}
					m_udtLabels = DrawText.FromDT(m_attributesThis.m_clrLabel, DT.NOCLIP | DT.SINGLELINE | align, nLabelAngle, nLabelAngle);
					m_wLabelAlign = align;
				}
			}
		}

		/// <summary>
		/// Pattern index and fore color come from the index; the back color is the dark border
		/// shade of the fore color.
		/// </summary>
		public void ApplySeriesColor(int nIndex)
		{
			PerSeriesAttributes.m_nPattern = (short)nIndex;
			PerSeriesAttributes.m_clrFore = m_scaleInfo.GetSeriesColor(nIndex);
			PerSeriesAttributes.m_clrBack = DrawHelpers.GetBorderColor(BorderEffect.Dark, PerSeriesAttributes.m_clrFore);
		}

		/// <summary>
		/// Rebuilds drawing objects only as needed. The brush is rebuilt when per-series scheme,
		/// effect, pattern or picture flags are set, or the colors changed. The pens are rebuilt on
		/// border flags or a new fore color. Font markers (negative shapes) get a font of 2*size+1
		/// pixels, so size 4 gives 9.
		/// </summary>
		public override void SelectObjects()
		{
			if (m_bDetecting)
				return;

			if ((m_dwMultiMask & (MultiFlag.Scheme | MultiFlag.BorderEffect | MultiFlag.Pattern | MultiFlag.Picture)) != 0
				|| ((m_dwMultiMask & (MultiFlag.Color | MultiFlag.BackColor)) != 0
					&& (m_prevMarkerColor != m_attributesThis.m_clrFore || m_prevMarkerBackColor != m_attributesThis.m_clrBack)))
			{
				if (m_brushFill != null)
					m_brushFill.Dispose();
				m_brushFill = CreateFillBrush(m_px3D, ref m_rcChart, true);
			}
			if ((m_dwMultiMask & (MultiFlag.Border | MultiFlag.BorderEffect | MultiFlag.BorderColor | MultiFlag.LineStyle | MultiFlag.LineWidth)) != 0
				|| ((m_dwMultiMask & MultiFlag.Color) != 0 && m_prevMarkerColor != m_attributesThis.m_clrFore))
			{
				CreatePens();
			}
			m_prevMarkerColor = m_attributesThis.m_clrFore;
			m_prevMarkerBackColor = m_attributesThis.m_clrBack;

			// font markers
			if ((m_dwTypeProp & GalleryProp.Markers) != 0 && m_attributesThis.m_nMarkerShape < 0)
			{
				if (IsMulti(MultiFlag.MarkerSize) || m_fontPoint == null)
				{
					string sFontName;
					FontStyle style;
					if (OwnerChart.markerFont == null)
					{
						// Font used when the chart sets no marker font.
						sFontName = "Wingdings";
						style = FontStyle.Regular;
					}
					else
					{
						sFontName = OwnerChart.markerFont.Name;
						style = OwnerChart.markerFont.Style;
					}
					if (m_fontPoint != null)
						m_fontPoint.Dispose();
					m_fontPoint = new Font(sFontName, (float)(m_attributesThis.m_nMarkerSize * 2 + 1), style, GraphicsUnit.Pixel);
				}
			}
		}

		/// <summary>
		/// The border pen follows the line info for line galleries or bordered charts, and is
		/// transparent otherwise. The marker pen is rebuilt on first use, color changes, border
		/// effects or missing borders. A raised effect gives a white left pen, which
		/// DrawMarkerShape uses as a highlight.
		/// </summary>
		private void CreatePens()
		{
			if (m_bDetecting)
				return;

			bool bLines = (m_dwTypeProp & GalleryProp.Lines) != 0;
			m_bBorders = !IsType(ChartType.NoBorders);
			if (m_penBorder != null && !m_bDetecting)
				m_penBorder.Dispose();
			if (bLines || m_bBorders)
				m_penBorder = CreateLinePen(ref m_attributesThis.m_Border, bLines && IsType(ChartType.ColorLine));
			else
				m_penBorder = new Pen(Color.Transparent);

			if ((m_dwTypeProp & GalleryProp.Markers) != 0)
			{
				if (m_penMarker == null || (m_dwMultiMask & MultiFlag.BorderColor) != 0 || m_attributesThis.m_nBorderEffect != BorderEffect.None || !m_bBorders)
				{
					if (m_penMarker != null && !m_bDetecting)
						m_penMarker.Dispose();
					Color clr = GetMarkerBorderColor(!m_bBorders);
					// An empty color from GetMarkerBorderColor falls back to the border line's
					// color.
					if (clr == Color.Empty)
						clr = m_attributesThis.m_Border.Color;
					m_penMarker = new Pen(clr, 1f);
					if (m_attributesThis.m_nBorderEffect == BorderEffect.Raised)
						m_penMarkerLeft = Pens.White;
					else
						m_penMarkerLeft = m_penMarker;
				}
			}
		}

		/// <summary>
		/// Builds the fill brush from the scheme. Monochrome forces black hatch on white. Pattern
		/// uses the image as a texture, or a hatch picked by the pattern index modulo 53. Gradient
		/// spans the marker area, extended by depth for 3D without view. Other schemes give null.
		/// The projection gets the brush and color in every case.
		/// </summary>
		private Brush CreateFillBrush(I3DX px3D, ref Rectangle rc, bool bMarker)
		{
			Brush brush;
			Color clrFore, clrBack, clrSelect;
			Scheme scheme = m_attributesThis.m_nScheme;
			clrFore = clrSelect = m_attributesThis.m_clrFore;
			clrBack = m_attributesThis.m_clrBack;
			if (IsTypeEx(ChartTypeEx.Monochrome))
				scheme = Scheme.Monochrome;

			switch (scheme)
			{
				case Scheme.Solid:
					brush = new SolidBrush(clrFore);
					break;
				case Scheme.Monochrome:
				case Scheme.Pattern:
				{
					if (scheme == Scheme.Monochrome)
					{
						clrFore = Color.Black;
						clrSelect = clrBack = Color.White;
					}
					Image image = m_attributesThis.m_image;
					if (image != null)
						brush = new TextureBrush(image);
					else
						brush = new HatchBrush((HatchStyle)(m_attributesThis.m_nPattern % 53), clrFore, clrBack);
					break;
				}
				case Scheme.Gradient:
				{
					Rectangle rcGradient = rc;
					if (bMarker)
					{
						rcGradient.Inflate(1, 1);
						if (IsType(ChartType._3D) && !m_b3DViewVal)
						{
							Point3D p = new Point3D();
							p.x = 0;
							p.y = 0;
							p.z = m_nCluster * m_scaleInfo.m_zDist;
							Point ptOffset = px3D.Proyect(ref p);
							rcGradient.Offset(ptOffset);
							// Depth added to the gradient area is m_zWidth scaled by 0.7071.
							int nDepth = (int)(m_zWidth * 0.7071);
							rcGradient.Width += nDepth;
							rcGradient.Y -= nDepth;
							rcGradient.Height += nDepth;
						}
					}
					clrBack = m_attributesThis.m_clrBack;
					brush = new LinearGradientBrush(rcGradient, clrFore, clrBack, m_scaleInfo.m_bHorizontal ? LinearGradientMode.Horizontal : LinearGradientMode.Vertical);
					break;
				}
				default:
					brush = null;
					break;
			}
			if (px3D != null)
				px3D.SelectColor(m_gx, brush, clrSelect, m_attributesThis.m_nBorderEffect);
			return brush;
		}

		/// <summary>
		/// Monochrome forces black for line-based pens; without a line object the element color is
		/// used.
		/// </summary>
		public Pen CreateAxisPen(Line line, SysaVo.ChartFX.Base.ElementColor elem)
		{
			Color clr = Color.Empty;
			if (IsTypeEx(ChartTypeEx.Monochrome))
				clr = Color.Black;
			if (line != null)
				return line.CreatePen(clr);
			return new Pen(m_scaleInfo.GetElementColor(elem, Color.Empty));
		}

		public override Color GetBorderColor(BorderEffect borderEffect, Color clr)
		{
			return DrawHelpers.GetBorderColor(borderEffect, clr);
		}

		/// <summary>
		/// bDisposePen is false for the shared transparent pen, which callers must not dispose.
		/// </summary>
		public override Pen CreateBorderPen(Color clr, BorderEffect borderEffect, out bool bDisposePen)
		{
			Pen pen;
			if (IsType(ChartType.NoBorders))
			{
				pen = Pens.Transparent;
				bDisposePen = false;
			}
			else
			{
				pen = new Pen(DrawHelpers.GetBorderColor(borderEffect, clr));
				bDisposePen = true;
			}
			return pen;
		}

		/// <summary>
		/// Color checks in order: monochrome black, fore color when asked, effect shade, else Empty
		/// for the caller to replace.
		/// </summary>
		private Color GetMarkerBorderColor(bool bUseFore)
		{
			if (IsTypeEx(ChartTypeEx.Monochrome))
				return Color.Black;
			if (bUseFore)
				return m_attributesThis.m_clrFore;
			if (m_attributesThis.m_nBorderEffect != BorderEffect.None)
				return DrawHelpers.GetBorderColor(m_attributesThis.m_nBorderEffect, m_attributesThis.m_clrFore);
			return Color.Empty;
		}

		private Pen CreateLinePen(ref SysaVo.ChartFX.Base.LineInfo line, bool bUseFore)
		{
			Pen pen;
			Color clr = GetMarkerBorderColor(bUseFore);
			pen = line.CreatePen(clr);
			pen.Alignment = PenAlignment.Right;
			return pen;
		}

		public override SysaVo.ChartFX.Base.IAxisBase MultiAxis(SysaVo.ChartFX.Base.PaintMarkBase pms, int i)
		{
			return OwnerChart.GetMultiAxis(pms, i);
		}

		public override Color BackColor
		{
			get
			{
				if (!IsTypeEx(ChartTypeEx.Monochrome))
					return OwnerChart.backgroundColor;
				return Color.White;
			}
		}

		public override Color AreaColor
		{
			get
			{
				if (!IsTypeEx(ChartTypeEx.Monochrome))
					return OwnerChart.InsideColor;
				return Color.White;
			}
		}

		/// <summary>
		/// The detection bitmap has one pixel that ResetDetect sets white; any other color means
		/// the detection drawing touched it.
		/// </summary>
		public override bool DetectCheck()
		{
			Color clr = m_bitmapDetect.GetPixel(0, 0);
			return clr.R != 255 || clr.G != 255 || clr.B != 255;
		}

		public override void ResetDetect()
		{
			m_bitmapDetect.SetPixel(0, 0, Color.White);
		}

		/// <summary>
		/// Draws one marker in a square of side 2*nRadius around x,y. Monochrome fills black. When
		/// penLeft differs from pen, a highlight edge is drawn on the upper left. Line shapes fill
		/// one pixel inside a two-pixel outline, and negative shapes draw the character whose code
		/// is the absolute value, from font.
		/// </summary>
		internal static void DrawMarkerShape(SysaVo.ChartFX.Base.IGraphicsEx gx, int x, int y, int nRadius, MarkerShape shape, Brush brush, Pen pen, Pen penLeft, bool bMonochrome, Font font, Image image)
		{
			Brush brushFill;
			int nSize = 2 * nRadius;
			if (bMonochrome)
				brushFill = Brushes.Black;
			else
				brushFill = brush;
			int left = x - nRadius;
			int top = y - nRadius;
			int right = left + nSize;
			int bottom = top + nSize;

			switch (shape)
			{
				case MarkerShape.Picture:
				case MarkerShape.Rect:
					if (shape == MarkerShape.Picture && image != null)
					{
						gx.DrawImage(image, new Rectangle(x - nRadius, y - nRadius, nRadius * 2 + 1, nRadius * 2 + 1));
					}
					else
					{
						gx.FillRectangle(brushFill, left, top, nSize, nSize);
						// With the same pen a plain outline; otherwise the highlight pen draws the
						// inner left and top and the main pen the bottom and right.
						if (pen == penLeft)
						{
							gx.DrawRectangle(pen, left, top, nSize, nSize);
						}
						else
						{
							gx.DrawLine(penLeft, left + 1, top + 1, left + 1, bottom);
							gx.DrawLine(penLeft, left + 1, top + 1, right, top + 1);
							gx.DrawLine(pen, left, bottom, right, bottom);
							gx.DrawLine(pen, right, top, right, bottom);
						}
					}
					break;

				case MarkerShape.Marble:
				case MarkerShape.Circle:
					// Marble always uses a white highlight arc, drawn only when the marker is
					// bigger than 2 pixels.
					if (shape == MarkerShape.Marble)
						penLeft = Pens.White;
					gx.FillEllipse(brushFill, left, top, nSize, nSize);
					gx.DrawEllipse(pen, left, top, nSize, nSize);
					if (pen != penLeft && nSize > 2)
						gx.DrawArc(penLeft, left + 1, top + 1, nSize - 2, nSize - 2, -45.0, -180.0);
					break;

				case MarkerShape.Triangle:
				{
					Point[] pts = new Point[3];
					pts[0].X = x;
					pts[0].Y = y - nRadius;
					pts[1].X = x - nRadius;
					pts[1].Y = y + nRadius;
					pts[2].X = x + nRadius;
					pts[2].Y = y + nRadius;
					gx.FillPolygon(brushFill, pts);
					gx.DrawPolygon(pen, pts);
					if (pen != penLeft)
						gx.DrawLine(penLeft, pts[0].X, pts[0].Y, pts[1].X, pts[1].Y);
					break;
				}

				case MarkerShape.Diamond:
				{
					Point[] pts = new Point[4];
					pts[0].X = x;
					pts[0].Y = y - nRadius;
					pts[1].X = x + nRadius;
					pts[1].Y = y;
					pts[2].X = x;
					pts[2].Y = y + nRadius;
					pts[3].X = x - nRadius;
					pts[3].Y = y;
					gx.FillPolygon(brushFill, pts);
					gx.DrawPolygon(pen, pts);
					if (pen != penLeft)
						gx.DrawLine(penLeft, pts[0].X, pts[0].Y + 1, pts[3].X + 1, pts[3].Y);
					break;
				}

				case MarkerShape.HorizontalLine:
					gx.FillRectangle(brushFill, left, y, nSize + 1, 1);
					gx.DrawRectangle(pen, left - 1, y - 1, nSize + 2, 2);
					break;

				case MarkerShape.VerticalLine:
					gx.FillRectangle(brushFill, x, top, 1, nSize + 1);
					gx.DrawRectangle(pen, x - 1, top - 1, 2, nSize + 2);
					break;

				case MarkerShape.Cross:
					gx.DrawRectangle(pen, left - 1, y - 1, nSize + 2, 2);
					gx.DrawRectangle(pen, x - 1, top - 1, 2, nSize + 2);
					gx.FillRectangle(brushFill, left, y, nSize + 1, 1);
					gx.FillRectangle(brushFill, x, top, 1, nSize + 1);
					break;

				case MarkerShape.X:
				{
					Pen penFill = new Pen(brushFill);
					gx.DrawLine(pen, left - 1, top, right - 1, bottom);
					gx.DrawLine(penFill, left, top, right, bottom);
					gx.DrawLine(pen, left + 1, top, right + 1, bottom);
					gx.DrawLine(pen, right - 1, top, left - 1, bottom);
					gx.DrawLine(penFill, right, top, left, bottom);
					gx.DrawLine(pen, right + 1, top, left + 1, bottom);
					gx.DrawLine(pen, left - 1, top, left + 1, top);
					gx.DrawLine(pen, left - 1, bottom, left + 1, bottom);
					gx.DrawLine(pen, right - 1, top, right + 1, top);
					gx.DrawLine(pen, right - 1, bottom, right + 1, bottom);
					penFill.Dispose();
					break;
				}

				// Apex at the bottom, base along the top of the square.
				case MarkerShape.InvertedTriangle:
				{
					Point[] pts = new Point[3];
					pts[0].X = x;
					pts[0].Y = y + nRadius;
					pts[1].X = left;
					pts[1].Y = top;
					pts[2].X = x + nRadius;
					pts[2].Y = top;
					gx.FillPolygon(brushFill, pts);
					gx.DrawPolygon(pen, pts);
					if (pen != penLeft)
						gx.DrawLine(penLeft, left + 1, top + 1, pts[2].X - 1, top + 1);
					break;
				}

				// Three shapes a radius smaller, offset by a pixel or two, the first two in gray
				// with black outlines.
				case MarkerShape.Many:
					DrawMarkerShape(gx, x - 1, y - 1, nRadius - 1, MarkerShape.Rect, Brushes.Gray, Pens.Black, penLeft, bMonochrome, font, image);
					DrawMarkerShape(gx, x + 1, y + 1, nRadius - 1, MarkerShape.Circle, Brushes.Gray, Pens.Black, penLeft, bMonochrome, font, image);
					DrawMarkerShape(gx, x, y + 2, nRadius - 1, MarkerShape.Triangle, brush, pen, penLeft, bMonochrome, font, image);
					break;

				case MarkerShape.None:
					break;

				default:
				{
					// negative shapes are characters of the marker font
					if (shape >= 0)
						break;
					string sChar = new string((char)Math.Abs((int)shape), 1);
					StringFormat sf = new StringFormat();
					sf.Alignment = StringAlignment.Center;
					sf.LineAlignment = StringAlignment.Center;
					gx.DrawString(sChar, font, brushFill, x + 1, y + 1, sf);
					sf.Dispose();
					break;
				}
			}
		}

		/// <summary>
		/// Radius is the marker size in printer units.
		/// </summary>
		public override void DrawMarker(int x, int y, int z)
		{
			DrawMarker(x, y, z, m_attributesThis.m_nMarkerSize);
		}

		/// <summary>
		/// Draws the current marker unless the shape is None. When the projection reports point
		/// 0,0,100 visible, z moves by m_zWidth. In 3D the point is projected before drawing. The
		/// shape may vary by series through GetMarkerShape.
		/// </summary>
		public override void DrawMarker(int x, int y, int z, int nRadius)
		{
			if (m_attributesThis.m_nMarkerShape == MarkerShape.None)
				return;

			Point pt;
			Point3D p, pVisible;
			bool b3D = IsType(ChartType._3D);
			if (m_px3D.IsVisible(0, 0, 100, out pVisible))
				z += m_zWidth;
			if (b3D)
			{
				p.x = x;
				p.y = y;
				p.z = z;
				pt = m_px3D.Proyect(ref p);
				x = pt.X;
				y = pt.Y;
			}
			MarkerShape shape = SysaVo.ChartFX.Base.PaintMarkBase.GetMarkerShape(m_nCurSer, m_attributesThis.m_nMarkerShape);
			DrawMarkerShape(m_gx, x, y, nRadius, shape, m_brushFill, m_penMarker, m_penMarkerLeft, IsTypeEx(ChartTypeEx.Monochrome), m_fontPoint, m_attributesThis.m_image);
		}

		/// <summary>
		/// Accumulation is on for ForcePositive or Stackable galleries. 100% stacking adds the
		/// per-point total and percentage, and series-percentage galleries add the per-series
		/// total. &amp;&amp; binds tighter than ||, so the Stacked100 check holds if either source
		/// says so.
		/// </summary>
		private void SetTypeFlags(SysaVo.ChartFX.Base.GalleryProp dwTypeProp)
		{
			m_dwTypeProp = dwTypeProp;
			m_bConnected = (m_dwTypeProp & GalleryProp.Connected) != 0;
			m_nAccumulate = (m_dwTypeProp & (GalleryProp.ForcePositive | GalleryProp.Stackable)) != 0 ? ACCUMFLAG.ACCUMULATE : ACCUMFLAG.DONT_ACCUMULATE;
			if (m_attributesThis != null && m_attributesThis.m_nStacked == Stacked.Stacked100 || m_nStackedVal == Stacked.Stacked100)
				m_nAccumulate |= ACCUMFLAG.ACCORDING_VISIBLE_X | ACCUMFLAG.PERCENTAGE;
			if ((m_dwTypeProp & GalleryProp.SeriesPercentage) != 0)
				m_nAccumulate |= ACCUMFLAG.ACCUMULATE | ACCUMFLAG.ACCORDING_VISIBLE;
		}

		/// <summary>
		/// Legend markers use the real shape only for marker galleries in 2D, else a rectangle. A
		/// line goes through it for line galleries in 2D when bLine is set, and the height passed
		/// is 0.
		/// </summary>
		public override void DrawMarkerAsLegend(int xMarker, int yMarker, int nMarkerSize, int nMarkerHeight, bool bLine)
		{
			MarkerShape shape;
			if ((m_dwTypeProp & GalleryProp.Markers) != 0 && !IsType(ChartType._3D))
				shape = SysaVo.ChartFX.Base.PaintMarkBase.GetMarkerShape(m_nCurSer, m_attributesThis.m_nMarkerShape);
			else
				shape = MarkerShape.Rect;

			bool bMarkers = (m_dwTypeProp & GalleryProp.Markers) != 0;
			DrawLegendShape(m_gx, shape, xMarker, yMarker, nMarkerSize, 0,
				(m_dwTypeProp & GalleryProp.Lines) != 0 && !IsType(ChartType._3D) && bLine ? m_penBorder : null,
				m_brushFill != null ? m_brushFill : Brushes.Transparent,
				bMarkers ? m_penMarker : m_penBorder,
				bMarkers ? m_penMarkerLeft : m_penBorder,
				m_fontPoint,
				bMarkers && IsTypeEx(ChartTypeEx.Monochrome),
				m_attributesThis.m_image);
		}

		/// <summary>
		/// A non-zero height draws a bar; otherwise a line through the middle halves the marker
		/// size.
		/// </summary>
		internal static void DrawLegendShape(SysaVo.ChartFX.Base.IGraphicsEx gx, MarkerShape shape, int x, int y, int nSize, int nHeight, Pen penLine, Brush brush, Pen pen, Pen penLeft, Font font, bool bMonochrome, Image image)
		{
			if (nHeight != 0)
			{
				gx.FillRectangle(brush, x - nSize, y - nHeight / 2, nSize * 2, nHeight);
				return;
			}
			if (shape != MarkerShape.Picture && penLine != null && shape >= 0)
			{
				gx.DrawLine(penLine, x - nSize - 1, y, x + nSize + 1, y);
				nSize /= 2;
			}
			if (shape != MarkerShape.None)
				DrawMarkerShape(gx, x, y, nSize, shape, brush, pen, penLeft, bMonochrome, font, image);
		}

		/// <summary>
		/// Draws zero lines where the axis crosses zero. ZeroLineBehind picks the pass before or
		/// after the series unless bAll. The X zero line appears only with XY data, in the other
		/// orientation.
		/// </summary>
		internal void DrawZeroLines(SysaVo.ChartFX.Base.IGraphicsEx gx, bool bAll, bool bAfterSeries)
		{
			Axis axis = OwnerChart.axisY;
			if (bAll || (!bAfterSeries && (axis.StyleFlags & AxisStyle.ZeroLineBehind) != 0 || bAfterSeries && (axis.StyleFlags & AxisStyle.ZeroLineBehind) == 0))
			{
				if (axis.CrossesZero())
					DrawLimitLine(bAfterSeries, 0.0, axis, m_scaleInfo.m_bHorizontal, axis.GridLine, SysaVo.ChartFX.Base.ElementColor.Axis, true);
			}
			axis = OwnerChart.axisX;
			if (m_scaleInfo.m_bUseXData)
			{
				if (bAll || (!bAfterSeries && (axis.StyleFlags & AxisStyle.ZeroLineBehind) != 0 || bAfterSeries && (axis.StyleFlags & AxisStyle.ZeroLineBehind) == 0))
				{
					if (axis.CrossesZero())
						DrawLimitLine(bAfterSeries, 0.0, axis, !m_scaleInfo.m_bHorizontal, axis.GridLine, SysaVo.ChartFX.Base.ElementColor.Axis, true);
				}
			}
		}

		/// <summary>
		/// Returns the pixel of the value, or -1 outside the chart rectangle; bDraw false only
		/// computes the pixel. The pen is disposed either way.
		/// </summary>
		internal int DrawLimitLine(bool bAfterSeries, double dValue, Axis axis, bool bVertical, Line line, SysaVo.ChartFX.Base.ElementColor elem, bool bDraw)
		{
			int nPixel;
			Pen pen = CreateAxisPen(line, elem);
			nPixel = axis.ValueToPixel(dValue);
			if (bVertical)
			{
				if (nPixel >= m_scaleInfo.m_rcChart.left && nPixel <= m_scaleInfo.m_rcChart.right)
				{
					if (bDraw)
						m_scaleInfo.ShowVertLimit(this, m_gx, pen, nPixel, bAfterSeries);
				}
				else
					nPixel = -1;
			}
			else if (nPixel >= m_scaleInfo.m_rcChart.top && nPixel <= m_scaleInfo.m_rcChart.bottom)
			{
				if (bDraw)
					m_scaleInfo.ShowHorzLimit(this, m_gx, pen, nPixel, bAfterSeries);
			}
			else
				nPixel = -1;
			pen.Dispose();
			return nPixel;
		}

		public override Pen CreatePen(ref SysaVo.ChartFX.Base.LineInfo line, SysaVo.ChartFX.Base.ElementColor elem)
		{
			Color clr = Color.Empty;
			if (IsTypeEx(ChartTypeEx.Monochrome))
				clr = Color.Black;
			return line.CreatePen(clr);
		}

		/// <summary>
		/// Series count required by the gallery of the given series.
		/// </summary>
		public override int GetReqSeries(int nSeries)
		{
			return OwnerChart.GetSerieAttributes(this, nSeries, SysaVo.ChartFX.Base.MultiFlag.MultiType).GetRequiredSeriesCount();
		}

		public override int XScrToPrn(int n)
		{
			return ((SysaVo.ChartFX.Base.IDisplayInfo)m_scaleInfo).XScrToPrn(n);
		}

		/// <summary>
		/// Centers text in the control rectangle in the point label color.
		/// </summary>
		internal void DrawCaption(SysaVo.ChartFX.Base.IGraphicsEx gx, System.Drawing.Font font, string s)
		{
			System.Drawing.Rectangle rect = (Rectangle)m_scaleInfo.m_rcControl;
			DrawText dt = new DrawText(m_scaleInfo.GetElementColor(SysaVo.ChartFX.Base.ElementColor.PointLabels, m_attributesThis.m_clrLabel), StringAlignment.Center, StringAlignment.Center);
			dt.DrawString(gx, font, s, ref rect);
			dt.Dispose();
		}

		/// <summary>
		/// Fills the background. With a limit board in 2D, an opaque inside color and a different
		/// background, only four bands around the chart area are painted, leaving the inside for
		/// DrawAxesFrame. Otherwise the whole control is filled or adorned. A transparent
		/// background skips the fill, but the projection always erases.
		/// </summary>
		internal void DrawBackground(SysaVo.ChartFX.Base.IGraphicsEx gx, SysaVo.ChartFX.Base.IAdornment adorn, bool bAdditional, System.Drawing.Point gcPoint)
		{
			Brush brush;
			bool bLimit = bAdditional
				&& !IsTypeEx(ChartTypeEx.NoLimitBoard)
				&& (m_dwTypeProp & GalleryProp.LimitArea) != 0
				&& !m_scaleInfo.m_rcChart.IsEmpty()
				&& adorn == null;
			Color clrBk = OwnerChart.backgroundColor;
			if (clrBk != Color.Transparent)
			{
				System.Drawing.Rectangle rectOut = (Rectangle)m_scaleInfo.m_rcControl;
				Color clrRectOut = OwnerChart.InsideColor;
				if (bLimit && !IsType(ChartType._3D) && clrRectOut.A == 255 && clrBk != clrRectOut)
				{
					brush = new SolidBrush(clrBk);
					// Top band reaches one pixel into the chart edge; the right and left bands
					// then cover the full control height.
					rectOut.Height = m_scaleInfo.m_rcChart.top - m_scaleInfo.m_rcControl.top + 1;
					gx.FillRectangle(brush, rectOut);

					rectOut.Y = m_scaleInfo.m_rcChart.bottom;
					rectOut.Height = m_scaleInfo.m_rcControl.bottom - m_scaleInfo.m_rcChart.bottom;
					gx.FillRectangle(brush, rectOut);

					rectOut.Y = m_scaleInfo.m_rcControl.top;
					rectOut.Height = m_scaleInfo.m_rcControl.bottom - m_scaleInfo.m_rcControl.top;

					rectOut.X = m_scaleInfo.m_rcChart.right;
					rectOut.Width = m_scaleInfo.m_rcControl.right - m_scaleInfo.m_rcChart.right;
					gx.FillRectangle(brush, rectOut);

					rectOut.X = m_scaleInfo.m_rcControl.left;
					rectOut.Width = m_scaleInfo.m_rcChart.left - m_scaleInfo.m_rcControl.left + 1;
					gx.FillRectangle(brush, rectOut);

					brush.Dispose();
				}
				else
				{
					SysaVo.ChartFX.Base.PaintInfo pif = new SysaVo.ChartFX.Base.PaintInfo();
					pif.gx = gx;
					pif.adornmentInfo.ptOffset = gcPoint;
					pif.adornmentInfo.host = OwnerChart;
					DrawHelpers.PaintAdornmentOrFillInfo(ref pif, ref rectOut, adorn, clrBk);
				}
			}
			m_px3D.EraseBkgnd(gx, BackColor);
		}

		/// <summary>
		/// The additional pass fills the chart area when its color differs or an adornment is set,
		/// except when printing without card painting or in monochrome. The main pass draws the
		/// frame: Frame as an edge, FlatFrame on all four sides, Math only on the sides named by
		/// the scale flags.
		/// </summary>
		internal void DrawAxesFrame(SysaVo.ChartFX.Base.IGraphicsEx gx, AxesStyle udtAxesStyle, bool bAdditional, SysaVo.ChartFX.Base.IAdornment adorn)
		{
			#region variable declarations
			bool bPostCard;
			Pen pen;
			System.Drawing.Rectangle rc = (Rectangle)m_scaleInfo.m_rcChart;
			Color clrIn, clrOut;
			bool changed;
			#endregion

			if (bAdditional)
			{
				clrIn = OwnerChart.InsideColor;
				clrOut = OwnerChart.backgroundColor;
				changed = (clrIn != Color.Transparent && clrIn != clrOut) || adorn != null;
				if (changed)
				{
					if (!m_scaleInfo.m_bPrint || (m_scaleInfo.m_wPaint & ScaleInfo.Paint.Card) != 0)
					{
						if (!IsTypeEx(ChartTypeEx.Monochrome))
						{
							DrawHelpers.PaintAdornmentOrFill(gx, ref rc, adorn, clrIn, OwnerChart);
						}
					}
				}
			}
			else
			{
				bPostCard = IsTypeEx(ChartTypeEx.Printer | ChartTypeEx.Monochrome);
				switch (udtAxesStyle)
				{
					case AxesStyle.Frame:
						rc.Width += 1;
						rc.Height += 1;

						DefaultBorderCore.DrawEdge(gx, ref rc, SysaVo.ChartFX.Base.BorderCoreType.Rect, SysaVo.ChartFX.Base.BorderCoreFlag.Left | SysaVo.ChartFX.Base.BorderCoreFlag.Right | SysaVo.ChartFX.Base.BorderCoreFlag.Top | SysaVo.ChartFX.Base.BorderCoreFlag.Bottom | ((bPostCard || m_scaleInfo.m_bPrint)? SysaVo.ChartFX.Base.BorderCoreFlag.Adjust : 0), BackColor, false);
						break;

					case AxesStyle.Math:
					case AxesStyle.FlatFrame:
					{
						bool bAxisX;
						bool bAxisYNeg;
						bool bAxisXPos;
						bool bAxisYPos;
						if (udtAxesStyle == AxesStyle.Math)
						{
							SysaVo.ChartFX.Base.ScaleFlag cfAxYNeg;
							SysaVo.ChartFX.Base.ScaleFlag cfAxXNeg;
							SysaVo.ChartFX.Base.ScaleFlag cfAxYPos;
							SysaVo.ChartFX.Base.ScaleFlag cfAxXPos;
							// Horizontal charts take the flags as named; vertical charts swap them
							// so each flag still maps to the same screen side.
							if (m_scaleInfo.m_bHorizontal)
							{
								cfAxYNeg = SysaVo.ChartFX.Base.ScaleFlag.AxYNeg;
								cfAxXNeg = SysaVo.ChartFX.Base.ScaleFlag.AxXNeg;
								cfAxYPos = SysaVo.ChartFX.Base.ScaleFlag.AxYPos;
								cfAxXPos = SysaVo.ChartFX.Base.ScaleFlag.AxXPos;
							}
							else
							{
								cfAxYNeg = SysaVo.ChartFX.Base.ScaleFlag.AxXPos;
								cfAxXNeg = SysaVo.ChartFX.Base.ScaleFlag.AxYPos;
								cfAxYPos = SysaVo.ChartFX.Base.ScaleFlag.AxXNeg;
								cfAxXPos = SysaVo.ChartFX.Base.ScaleFlag.AxYNeg;
							}
							bAxisX = (m_scaleInfo.m_dwFlags & cfAxYNeg) != 0;
							bAxisYNeg = (m_scaleInfo.m_dwFlags & cfAxXNeg) != 0;
							bAxisYPos = (m_scaleInfo.m_dwFlags & cfAxYPos) != 0;
							bAxisXPos = (m_scaleInfo.m_dwFlags & cfAxXPos) != 0;
						}
						else
						{
							bool bTemp = true;
							bAxisXPos = bTemp;
							bAxisYPos = bTemp;
							bAxisYNeg = bTemp;
							bAxisX = bTemp;
						}
						// Y axis: left and right sides
						Axis ax = OwnerChart.axisY;
						pen = CreateAxisPen(ax.AxisLine, SysaVo.ChartFX.Base.ElementColor.Axis);

						if (bAxisX)
						{
							// A reversed axis draws the same side from the opposite end.
							if ((ax.StyleFlags & AxisStyle.Reverse) != 0)
								gx.DrawLine(pen, rc.Left, rc.Top, rc.Left, rc.Bottom);
							else gx.DrawLine(pen, rc.Left, rc.Bottom, rc.Left, rc.Top);
						}

						if (bAxisYNeg)
						{
							if ((ax.StyleFlags & AxisStyle.Reverse) != 0)
								gx.DrawLine(pen, rc.Right, rc.Top, rc.Right, rc.Bottom);
							else gx.DrawLine(pen, rc.Right, rc.Bottom, rc.Right, rc.Top);
						}

						pen.Dispose();

						// X axis: top and bottom sides
						ax = OwnerChart.axisX;
						pen = CreateAxisPen(ax.AxisLine, SysaVo.ChartFX.Base.ElementColor.Axis);

						if (bAxisYPos)
						{
							if ((ax.StyleFlags & AxisStyle.Reverse) != 0)
								gx.DrawLine(pen, rc.Right, rc.Top, rc.Left, rc.Top);
							else gx.DrawLine(pen, rc.Left, rc.Top, rc.Right, rc.Top);
						}

						if (bAxisXPos)
						{
							if ((ax.StyleFlags & AxisStyle.Reverse) != 0)
								gx.DrawLine(pen, rc.Right, rc.Bottom, rc.Left, rc.Bottom);
							else gx.DrawLine(pen, rc.Left, rc.Bottom, rc.Right, rc.Bottom);
						}

						pen.Dispose();
					}
					break;
					case AxesStyle.None:
						break;
				}
			}
		}

		/// <summary>
		/// Draws 3D axes. Frame styles build the side wall, back wall and optional floor as cubes
		/// with the wall width in printer units. Math draws one vertical line and two lines along
		/// the bottom. None returns after clearing the marker selection.
		/// </summary>
		internal void Draw3DAxes(SysaVo.ChartFX.Base.IGraphicsEx gx, AxesStyle udtAxesStyle, int nWallWidth)
		{
			m_px3D.SelectMarker(gx, (object)null);
			switch(udtAxesStyle)
			{
				case AxesStyle.None:
					return;
				case AxesStyle.Frame:
				case AxesStyle.FlatFrame:
				{
					Brush brush;
					Pen cyPen;
					bool bCreated;
					Point3D p1, p2;
					int iFixedWallWidth;

					iFixedWallWidth = XScrToPrn(nWallWidth);
					Color clr = OwnerChart.InsideColor;
					cyPen = CreateBorderPen(clr, BorderEffect.Dark, out bCreated);
					brush = new SolidBrush(clr);

					// select brush and pen
					m_px3D.SelectColor(gx, brush, clr, BorderEffect.None);

					// side wall
					p1.x = m_scaleInfo.m_xWall;
					p2.x = m_scaleInfo.m_xWall + iFixedWallWidth * m_scaleInfo.m_x3DSig;
					p1.y = m_scaleInfo.m_rcChart.top;
					p2.y = m_scaleInfo.m_rcChart.bottom + (m_scaleInfo.m_bFloor ? iFixedWallWidth : 0);

					// The z sign decides which side of the depth range the wall's extra thickness
					// goes on.
					p1.z = m_scaleInfo.m_zSig > 0 ? 0 : -iFixedWallWidth;
					p2.z = m_scaleInfo.m_zSig > 0 ? m_scaleInfo.m_zMax + iFixedWallWidth : m_scaleInfo.m_zMax;

					m_px3D.Cube(gx, p1, p2, brush, cyPen, null, Face.All, Flag3D.None, 0, 0);

					// back wall
					p1.x = m_scaleInfo.m_rcChart.left;
					p2.x = m_scaleInfo.m_rcChart.right;
					p1.z = m_scaleInfo.m_zWall;
					p2.z = m_scaleInfo.m_zWall + iFixedWallWidth * m_scaleInfo.m_zSig;
					m_px3D.Cube(gx, p1, p2, brush, cyPen, null, Face.All, Flag3D.None, 0, 0);
					if (m_scaleInfo.m_bFloor)
					{
						p1.x = m_scaleInfo.m_rcChart.left;
						p2.x = m_scaleInfo.m_rcChart.right;
						p1.y = m_scaleInfo.m_rcChart.bottom;
						p2.y = m_scaleInfo.m_rcChart.bottom + iFixedWallWidth;
						p1.z = 0;
						p2.z = m_scaleInfo.m_zMax;
						m_px3D.Cube(gx, p1, p2, brush, cyPen, null, Face.All, Flag3D.None, 0, 0);
					}

					brush.Dispose();
					if (bCreated)
						cyPen.Dispose();
				}
					break;
				case AxesStyle.Math:
					Pen pen = CreateAxisPen(OwnerChart.axisX.AxisLine, SysaVo.ChartFX.Base.ElementColor.Axis);
					m_px3D.DrawLine(gx, pen, m_scaleInfo.m_xWall, m_scaleInfo.m_rcChart.top-1, 0, m_scaleInfo.m_xWall, m_scaleInfo.m_rcChart.bottom, 0);
					pen.Dispose();

					pen = CreateAxisPen(OwnerChart.axisY.AxisLine, SysaVo.ChartFX.Base.ElementColor.Axis);

					m_px3D.DrawLine(gx, pen, m_scaleInfo.m_rcChart.left, m_scaleInfo.m_rcChart.bottom, 0, m_scaleInfo.m_rcChart.right+1, m_scaleInfo.m_rcChart.bottom, 0);
					m_px3D.DrawLine(gx, pen, m_scaleInfo.m_xWall, m_scaleInfo.m_rcChart.bottom, 0, m_scaleInfo.m_xWall, m_scaleInfo.m_rcChart.bottom, m_scaleInfo.m_zMax);
					pen.Dispose();
					break;
			}
		}
		#endregion
	}

	#endregion
}
