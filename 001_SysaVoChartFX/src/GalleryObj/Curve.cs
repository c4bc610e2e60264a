/*
 * Draws a smoothed curve through a series in two passes over its values. In the first pass Paint
 * only records pixel positions in points, starting margin slots in, and stores runs broken by
 * hidden values as triples in segments. At the last value it rewinds m_nCurVal for the second
 * pass. On the first call of the second pass, DrawCurve pads points with neighbouring data beyond
 * both ends, outlines the curve when filling is unavailable and fills each run through FillGaps.
 * Each call of that pass also draws the link from the previous point. InterpolateY evaluates the
 * cubic spline between stored points using secondDerivatives.
 */
using System;
using SysaVo.ChartFX.Base;
using System.Drawing;
using System.Collections;

namespace SysaVo.ChartFX.GalleryObj
{
	public sealed partial class Curve : IGalleryType
	{
		double lastValue;
		int lastX, lastY, pointIndex;
		bool pointsCollected;
		/// <summary>
		/// Point buffer with margin spare slots at each end for neighbours outside the painted
		/// range; values, coefficients and secondDerivatives have the same length.
		/// </summary>
		Point[] points;
		double[] values, coefficients, secondDerivatives;
		/// <summary>
		/// Flat list of triples: first value index, start slot and end slot (exclusive) of each
		/// unbroken run.
		/// </summary>
		ArrayList segments;
		int segmentStart;
		int segmentFirstValue;
		bool canFill;
		bool canClip;
		int margin = 2;
		int lastPointIndex;

		public Curve()
		{
		}	

		void IGalleryType.Reset()
		{
			ResetCurveState();
		}
	
		/// <summary>
		/// Both cursors return to the first slot after the margin. This runs at the first value of
		/// a series, after EnsureBuffers, and again after the last value of the second pass.
		/// </summary>
		internal void ResetCurveState()
		{
			pointIndex = margin;
			pointsCollected = false;
			segmentStart = margin;
			segments.Clear();
		}

		int IGalleryType.GetNumSeries(int nParam) 
		{
			return 1;
		}

		GalleryProp IGalleryType.GetProperties(int nParam)
		{
			if (nParam == (int) Predefined.CurveConstants.Filled )
				return 
					(GalleryProp.Family4|
					GalleryProp.CanBeLine |
					GalleryProp.Pyramidable |
					GalleryProp.UsesPlottingAreaBackground |
					GalleryProp.ProvidesColors |
					GalleryProp.RequiresHLOC |
					GalleryProp.BorderSupport | 
					GalleryProp.HTMLImageCapable);
			return 
				GalleryProp.Family1 |
				GalleryProp.Outlinable |
				GalleryProp.RequiresHLOC |
				GalleryProp.Pyramidable |
				GalleryProp.CanBeLine |
				GalleryProp.UsesPlottingAreaBackground |
				GalleryProp.ProvidesColors |
				GalleryProp.BorderSupport | 
				GalleryProp.HTMLImageCapable;
		}

		object IGalleryType.GetAttr(int nParam, GalleryAttribute nAttr, int value, PaintMarkBase df)
		{
			return null;
		}

		void IGalleryType.Paint(int nSide, PaintMarkBase df, out int nIncX, out int nIncY)
		{
			nIncX = 0;
			nIncY = 1;
			if (df.m_bFirst)
			{
				EnsureBuffers(df);
				ResetCurveState();
				segmentFirstValue = df.m_nFirstVal;
			}
			int p0 = df.m_p3DMarker.x;
			int p1 = df.m_p3DMarker.y;
			if (!pointsCollected)
			{
				// A value of double.MaxValue is not stored, counted or drawn.
				if (df.m_dValue == double.MaxValue)
					return;
				bool pid = true;
				// m_nHidden 1 closes the current run, recorded if it is non-empty, and starts a
				// new run at this point. Any other nonzero value leaves the point out and, if the
				// run is still empty, moves the run's first value to it.
				if (df.m_nHidden != 0)
					if (df.m_nHidden == 1)
					{
						if (segmentStart != pointIndex)
						{
							segments.Add(segmentFirstValue);
							segments.Add(segmentStart);
							segments.Add(pointIndex);
						}
						segmentFirstValue = df.m_nCurVal;
						segmentStart = pointIndex;
					}
					else
					{
						if (segmentStart == pointIndex)
							segmentFirstValue = df.m_nCurVal;
						pid = false;
					}
				if (pid)
				{
					points[pointIndex].X = p0;
					points[pointIndex].Y = df.m_xyValue;
					lastPointIndex = pointIndex;
					pointIndex++;
				}
				df.m_nValues++;
				// At the last value the open run is closed, the cursor returns to the first slot,
				// and m_nCurVal is set one m_xyIncre before m_nFirstVal so the values are walked
				// again with pointsCollected set.
				if (df.m_nCurVal == df.m_nLastVal)
				{
					if (pointIndex != segmentStart)
					{
						segments.Add(segmentFirstValue);
						segments.Add(segmentStart);
						segments.Add(pointIndex);
					}
					pointsCollected = true;
					pointIndex = margin;
					df.m_nCurVal = df.m_nFirstVal - df.m_xyIncre;
					df.m_bHitMarker = false;
				}
				return;
			}
			// pointIndex still at margin marks the first call of the second pass, so the whole
			// curve is drawn here once.
			if (pointIndex == margin)
				DrawCurve(df);
			Line.ds(df, lastX, lastY, df.m_p3DMarker.x, df.m_p3DMarker.y, 
				!df.IsType(ChartType.Chart3D) && df.m_attributesThis.m_nGallery == Gallery.Curve);
			if (df.m_dValue != double.MaxValue)
				pointIndex++;
			// Resetting after the last value lets the next series start a new first pass.
			if (df.m_nCurVal == df.m_nLastVal)
				ResetCurveState();
			lastX = p0; lastY = p1;
			lastValue = df.m_dValue;
		}

		private void EnsureBuffers(PaintMarkBase df)
		{
			// Buffers hold m_nNumMark points plus margin slots on each side: 10 marks with margin
			// 2 give 14. The arrays are reused when the size is unchanged.
			int size = df.m_scaleInfo.m_nNumMark;
			if(df.IsType(ChartType.Chart3D))
				canFill = false;
			else
			{
				GraphicsExCaps caps = df.m_gx.Caps; 
				canFill = (caps & GraphicsExCaps.Fill) != 0;
				canClip = (caps & GraphicsExCaps.Clip) != 0;
			}
			if(segments == null)
				segments = new ArrayList();
			size += margin * 2;
			if (points != null && points.Length == size) 
				return;
			points = new Point[size];
			values = new double[size];
			coefficients = new double[size];
			secondDerivatives = new double[size];
		}
		
		private int CollectNeighborPoints(PaintMarkBase df, int nIndex, int ny, int norms)
		{
			int i = 0;
			// Steps from nIndex by m_xyIncre in direction norms (-1 left, +1 right) and stores up
			// to margin neighbours next to slot ny. It stops at the data bounds, skips values
			// equal to 1e+108 without counting them, and returns how many points it stored.
			while (i < margin)
			{
				nIndex += norms * df.m_xyIncre;
				if (nIndex < 0 || nIndex >= df.m_nPoint)
					break;
				int j = df.m_data.GetDataIndex(df.m_nCurSer, nIndex);
				double dVal = df.m_data.Values[j];
				if (dVal != 1e+108)
				{
					ny += norms;
					points[ny].Y = df.m_axis.ValueToPixel(dVal);
					points[ny].X = df.GetMarkerPos(j, df.m_nCurSer, nIndex, out dVal);
					i++;
				}
			}
			return i;
		}

		private void DrawCurve(PaintMarkBase df)
		{
			if (df.m_regionClip != null)
				df.m_gx.Clip = df.m_regionClip;
			int i, norms, action;
			int nyFirst = margin;
			norms = CollectNeighborPoints(df, df.m_nFirstVal, margin, -1);
			// Slots beyond the outermost stored neighbour are filled with copies of it: with
			// margin 2 and one left neighbour found, points[0] becomes points[1]. The right end is
			// padded the same way from lastPointIndex.
			i = nyFirst - norms;
			Point oldPt = points[i];
			--i;
			for ( ; i >= 0; --i)
				points[i] = oldPt;
			action = CollectNeighborPoints(df, df.m_nLastVal, lastPointIndex, 1);
			i = lastPointIndex + action;
			oldPt = points[i];
			++i;
			for ( ; i < points.Length; ++i)
				points[i] = oldPt;
			int count = segments.Count;
			if(!canFill)
			{
				DrawSplineContour(df, nyFirst - norms, lastPointIndex + action);
			}
			i = 0;
			while (i < count)
			{
				int firstValue;
				int start;
				firstValue = (int)segments[i++];
				start = (int)segments[i++];
				int end = (int)segments[i++];
				// Runs whose start and end slots differ by 2 or more go to FillGaps; a false
				// result stops the remaining runs.
				int height = Math.Abs(end - start) - 1;
				if(height >= 1 && FillGaps(df, start, height, firstValue) == false)
					break;
			}
			if (df.m_regionClip != null)
				df.m_gx.Clip = df.m_regionFull;
		}

		private double SegmentWidth(int i)
		{
			return points[i + 1].X - points[i].X;
		}

		private void DrawSegment(PaintMarkBase df, int index, int x1, int y1, int x2, int y2)
		{
			int x;
			int y = 0;
			int sig = df.m_scaleInfo.m_iXsig;
			// Segments lying wholly past the same side of the x range are skipped; multiplying by
			// m_iXsig makes the test hold for either axis direction.
			if ((x1 * sig < df.m_scaleInfo.m_xyXMin * sig && x2 * sig < df.m_scaleInfo.m_xyXMin * sig) ||
				(x1 * sig > df.m_scaleInfo.m_xyXMax * sig && x2 * sig > df.m_scaleInfo.m_xyXMax * sig))
				return;
			int zStart, zEnd;
			zStart = zEnd = df.m_p3DMarker.z;
			Point3D ptVisible;
			// The visibility test decides which of the two z planes is the start plane.
			if (!df.m_px3D.IsVisible(0, 0, -100, out ptVisible))
				zStart += df.m_zWidth;
			else
				zEnd += df.m_zWidth;
			bool filled = df.m_attributesThis.m_nGallery == Gallery.CurveArea;
			if (df.IsType(ChartType.Chart3D))
			{
				Point3D pt1, pt2;
				Face faces, sideFace;
				int edgeX = df.m_bDetecting ? x1 : x2;
				if (x1 > x2)
				{
					DrawHelpers.SwapInts(ref x1, ref x2);
					DrawHelpers.SwapInts(ref y1, ref y2);
					sideFace = df.m_bDetecting ? Face.Left : Face.Right;
				}
				else
					sideFace = df.m_bDetecting ? Face.Right : Face.Left;
				if (filled)
					faces = Face.Border | Face.Top | Face.Bottom | Face.Front | Face.Back;
				else
				{
					faces = Face.Border | Face.Top | Face.Bottom;
					sideFace = 0;
				}
				pt1.z = zStart;
				pt2.z = zEnd;
				y = y1;
				bool outside = false;
				x = x1;
				// 3D curves are built from steps up to 6 pixels wide, the last one ending at x2; y
				// comes from InterpolateY at each step's right edge.
				while (x < x2)
				{
					pt1.x = x;
					pt1.y = y;
					x += 6;
					x = Math.Min(x, x2);
					pt2.x = x;
					y = InterpolateY(x, index, df);
					if (filled)
					{
						// Filled steps clamp both tops between m_xyMax and m_xyMin and reach down
						// to m_xyZero; the side face is added only on the step touching edgeX.
						y = Math.Min(y, df.m_scaleInfo.m_xyMin);
						y = Math.Max(y, df.m_scaleInfo.m_xyMax);
						pt1.y = Math.Min(pt1.y, df.m_scaleInfo.m_xyMin);
						pt1.y = Math.Max(pt1.y, df.m_scaleInfo.m_xyMax);
						pt2.y = df.m_xyZero;
						Face face = faces;
						if (pt1.x == edgeX || pt2.x == edgeX)
							face |= sideFace;
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder,
							df.m_nClipped != Outside.Inside ? df.m_brushClipped : null, face, 0, 0, y - pt1.y);
					}
					else
					{
						pt2.y = y;
						// Unfilled steps that leave the range are cut where they cross a bound.
						// Example: pt1 (0,90), y 120 at x 6 and m_xyMin 100 give crossX = (100 -
						// 90) * 6 / 30 = 2. A flat step is skipped before the division, and a step
						// with no crossing sets outside and is skipped.
						if (outside || y > df.m_scaleInfo.m_xyMin || y < df.m_scaleInfo.m_xyMax)
						{
							if (y == pt1.y)
								continue;
							df.m_nClipped = Outside.Clipping;
							int crossX = (int)((double)((df.m_scaleInfo.m_xyMin - pt1.y) * (x - pt1.x)) / (y - pt1.y) + pt1.x);
							int crossY;
							if (crossX >= pt1.x && crossX <= x)
								crossY = df.m_scaleInfo.m_xyMin;
							else
							{
								crossX = (int)((double)((df.m_scaleInfo.m_xyMax - pt1.y) * (x - pt1.x)) / (y - pt1.y) + pt1.x);
								if (crossX >= pt1.x && crossX <= x)
									crossY = df.m_scaleInfo.m_xyMax;
								else
								{
									outside = true;
									continue;
								}
							}
							// A step coming back inside starts at the crossing; a step going out
							// ends there.
							if (outside)
							{
								pt1.x = crossX;
								pt1.y = crossY;
							}
							else
							{
								pt2.x = crossX;
								pt2.y = crossY;
							}
							outside = y > df.m_scaleInfo.m_xyMin || y < df.m_scaleInfo.m_xyMax;
						}
						else
							outside = false;
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, null, faces, 0, pt1.y - pt2.y, pt2.y - pt1.y);
					}
				}
				if (filled && (df.IsType(ChartType.Bar3D) || df.m_nCurVal == df.m_nFirstVal + 1))
				{
					df.m_px3D.MoveTo3D(df.m_gx, x1, df.m_xyZero, zStart);
					df.m_px3D.LineTo3D(df.m_gx, df.m_penBorder, x1, y1, zStart);
					df.m_px3D.LineTo3D(df.m_gx, df.m_penBorder, x1, y1, zEnd);
				}
			}
			else
			{
				if (x1 > x2)
				{
					DrawHelpers.SwapInts(ref x1, ref x2);
					DrawHelpers.SwapInts(ref y1, ref y2);
				}
				x1 = Math.Max(df.m_scaleInfo.m_xyXMin, x1);
				x2 = Math.Min(df.m_scaleInfo.m_xyXMax, x2);
				bool wasClipped, clipped;
				wasClipped = clipped = true;
				int fromX, fromY;
				fromX = fromY = 0;
				SmoothFlags oldSmooth = df.m_gx.Smooth;
				df.m_gx.Smooth = SmoothFlags.None;
				// 2D curves are drawn one pixel column at a time with smoothing off, restored
				// afterwards; the end columns use the given y and inner columns use the spline.
				for (x = x1; x <= x2; x++)
				{
					if (x == x1)
						y = y1;
					else if (x == x2)
						y = y2;
					else
						y = InterpolateY(x, index, df);
					if (y > df.m_scaleInfo.m_xyMin || y < df.m_scaleInfo.m_xyMax)
					{
						y = Math.Min(y, df.m_scaleInfo.m_xyMin);
						y = Math.Max(y, df.m_scaleInfo.m_xyMax);
						clipped = true;
						df.m_nClipped = Outside.Clipping;
					}
					else
						clipped = false;
					if (x == x1)
					{
						fromX = x;
						fromY = y;
					}
					// While both the current and the previous column are clamped no line is drawn,
					// and the next line starts from the last column drawn.
					if (!wasClipped || !clipped)
					{
						df.m_gx.DrawLine(df.m_penBorder, fromX, fromY, x, y);
						fromX = x;
						fromY = y;
					}
					if (filled)
						df.m_gx.FillRectangle(df.m_brushFill, x, y, 1, df.m_xyZero - y);
					wasClipped = clipped;
				}
				df.m_gx.Smooth = oldSmooth;
				if (filled)
				{
					df.m_gx.DrawLine(df.m_penBorder, x1, df.m_xyZero, x2, df.m_xyZero);
					if (df.m_nCurVal == df.m_nFirstVal + 1)
						df.m_gx.DrawLine(df.m_penBorder, x1, df.m_xyZero, x1, y1);
					if (df.m_nCurVal == df.m_nLastVal || df.IsType(ChartType.Bar3D))
						df.m_gx.DrawLine(df.m_penBorder, x - 1, df.m_xyZero, x - 1, y);
				}
			}
		}

		private static double CubicTerm(double p)
		{
			// Spline basis term p^3 - p; at p = 0.5 it is -0.375.
			return p * p * p - p;
		}

		private int InterpolateY(int x, int index, PaintMarkBase df)
		{
			double d;
			double dt = SegmentWidth(index);
			if (dt == 0)
				dt = 1;
			d = (x - points[index].X) / dt;
			double d1, d2;
			// Linear blend of the two end y values plus the spline correction, segment width
			// squared over 6 times the weighted second derivatives. Example: x 0 to 10, y 100 to
			// 200, x = 5 and zero derivatives give d = 0.5 and y 150.
			d1 = d * points[index + 1].Y + (1 - d) * points[index].Y;
			d2 = SegmentWidth(index) * SegmentWidth(index) *
				(CubicTerm(d) * secondDerivatives[index + 1] + CubicTerm(1 - d) * secondDerivatives[index]) / 6;
			int ny = (int)(d1 + d2);
			return ny;
		}
	}
}
