/*
 * Draws an area series as a chain of 3D boxes, one for each pair of neighbouring points. Paint
 * runs once per point and stores that point's pixel x, value y, zero-line y and index in fields.
 * The next call draws the segment ending at its own point from that stored state, so calls must
 * come in value order within a series. DrawAreaSegment orders the two ends from left to right and,
 * under the conditions it tests, splits a segment that crosses the zero pixel into two boxes.
 */
using SysaVo.ChartFX.Base;
using System.Drawing;

namespace SysaVo.ChartFX.GalleryObj
{
	public sealed class Area : IGalleryType
	{
		/// <summary>
		/// State left by the previous Paint call for the last point seen.
		/// </summary>
		int lastX, lastY, lastZeroY, lastIndex;
		IntPoint[] points;
		double lastValue;

		void IGalleryType.Reset()
		{
		}


		int IGalleryType.GetNumSeries(int nParam)
		{
			return 1;
		}

		GalleryProp IGalleryType.GetProperties(int nParam)
		{
			return 
				GalleryProp.Family1 |
				GalleryProp.Pyramidable |
				GalleryProp.Sharedable |
				GalleryProp.UsesPlottingAreaBackground |
				GalleryProp.BorderSupport |
				GalleryProp.UsesProgressive;
		}

		object IGalleryType.GetAttr(int nParam, GalleryAttribute nAttr, int value, PaintMarkBase df)
		{
			return null;
		}

		void IGalleryType.Paint(int nSide, PaintMarkBase df, out int nIncX, out int nIncY)
		{
			nIncX = 0;
			nIncY = 0;
			// Each point closes the segment from the previous point of the same series.
			if (df.m_bPaint && !df.m_bFirst && lastIndex == df.m_nCurVal - 1)
				DrawAreaSegment(df, lastX, lastY, df.m_xyIndex, df.m_xyValue, lastZeroY, df.m_xyZero, Face.FrontBack);
			lastX = df.m_xyIndex;
			lastY = df.m_xyValue;
			lastZeroY = df.m_xyZero;
			lastIndex = df.m_nCurVal;
			lastValue = df.m_dValue;
		}

		private void DrawAreaSegment(PaintMarkBase df, int nValX1, int nValY1, int nValX2, int nValY2, int nZeroY1, int nZeroY2, Face aface)
		{
			if (nValX1 > nValX2)
			{
				// All three pairs are swapped together so each y stays with its own x.
				DrawHelpers.SwapInts(ref nValX1, ref nValX2);
				DrawHelpers.SwapInts(ref nValY1, ref nValY2);
				DrawHelpers.SwapInts(ref nZeroY1, ref nZeroY2);
			}
			Point3D pt1, pt2;
			pt1.z = df.m_p3DMarker.z;
			pt2.z = df.m_p3DMarker.z + df.m_zWidth;
			int index;
			int nZeroX;
			Brush brshFace = df.m_nClipped != Outside.Inside ? df.m_brushClipped : null;
			// nZeroX is the pixel of m_fZero on m_axis; it is compared with y pixels below.
			nZeroX = df.m_axis.ValueToPixel(df.m_fZero);
			if ((df.m_axis.Style & AxisStyle.DecoratedPosition) != 0 &&
				df.m_dMin <= 0 && df.m_dMax >= 0 && !df.m_data.IniValues.HasData)	
			{
				if ((nValY1 > nZeroX && nValY2 < nZeroX) || (nValY1 < nZeroX && nValY2 > nZeroX))
				{
					double k, y0;
					// The crossing comes from the line through the zero-line ends if they straddle
					// nZeroX, otherwise from the value ends. Example: value ends (0,100) and
					// (10,200) with nZeroX 150 give k = 10, y0 = 100 and index = (150 - 100) / 10
					// = 5.
					if ((nZeroY1 > nZeroX && nZeroY2 < nZeroX) || (nZeroY1 < nZeroX && nZeroY2 > nZeroX))
					{
						k = (double)(nZeroY2 - nZeroY1) / (nValX2 - nValX1);
						y0 = nZeroY1 - k * nValX1;
					}
					else
					{
						k = (double)(nValY2 - nValY1) / (nValX2 - nValX1);
						y0 = nValY1 - k * nValX1;
					}
					index = (int)((nZeroX - y0)/k);
					pt1.x = nValX1;
					pt1.y = nValY1;
					pt2.x = index;
					pt2.y = nZeroX;
					if (nValY1 < nZeroX)
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, brshFace, aface, 0, nZeroY1 - nZeroX, nZeroX - nValY1);
					else
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, brshFace, aface, 0, nZeroY1 > nZeroX ? nZeroY1 - nZeroX : 0, nZeroX - nValY1);
					pt1.x = index;
					pt1.y = nZeroX;
					pt2.x = nValX2;
					pt2.y = nValY2;
					if (nValY2 > nZeroX)
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, brshFace, aface, 0, nZeroX - nValY2, nZeroY2 > nZeroX ? nZeroY2 - nZeroX : 0);
					else
						df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, brshFace, aface, 0, nZeroX - nValY2, nZeroY2 - nZeroX);
					Line.ds(df, nValX1, nValY1, nValX2, nValY2, false);
					return;
				}
			}
			// Usual case: one box from the first value point to the second zero-line y, with the
			// height differences of both edges passed to Cube.
			pt1.x = nValX1;
			pt1.y = nValY1;
			pt2.x = nValX2;
			pt2.y = nZeroY2;
			df.m_px3D.Cube(df.m_gx, pt1, pt2, df.m_brushFill, df.m_penBorder, brshFace, aface, Flag3D.Bottom, nZeroY1 - nZeroY2, nValY2 - nValY1);
			Line.ds(df, nValX1, nValY1, nValX2, nValY2, false);
		}
	}
}
