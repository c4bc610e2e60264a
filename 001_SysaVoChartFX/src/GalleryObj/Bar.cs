/*
 * Draws one bar per data point, as a 3D box or a cylinder. Paint finds the bar's left edge and
 * width from the point slot and narrows them to a sub-slot when several series sit side by side.
 * It picks which faces to draw for stacked 3D bars and passes everything to DrawBar, which handles
 * range bars and horizontal layout before calling the 3D painter. Paint then moves m_xyIndex to
 * the bar centre and returns step values that depend on chart type and stacking.
 */
using System;
using SysaVo.ChartFX.Base;
using System.Drawing;

namespace SysaVo.ChartFX.GalleryObj 
{
	/// <summary>
	/// Bar Chart
	/// </summary>
	public sealed class Bar : IGalleryType
	{
		void IGalleryType.Reset()
		{
		}
	
		int IGalleryType.GetNumSeries(int nParam)
		{
			return 1;
		}

		GalleryProp IGalleryType.GetProperties(int nParam)
		{
			// Each of the three recognised nParam values has its own flag set, and any other value
			// yields no properties. Thin cylinders leave out Sharedable, and the pictograph
			// overlay adds UsesProgressive.
			if (nParam == (int) Predefined.BarChart3DConstants.Cylinder)
				return 
					(GalleryProp.CanBeLine | 
					GalleryProp.Family1 |
					GalleryProp.Pyramidable |
					GalleryProp.Sharedable |
					GalleryProp.UsesPlottingAreaBackground |
					GalleryProp.BorderSupport |
					GalleryProp.UsesStackedValues);
			if (nParam == (int) Predefined.BarChart3DConstants.ThinCylinder)
				return 
					(GalleryProp.CanBeLine | 
					GalleryProp.Family1 |
					GalleryProp.Pyramidable |
					GalleryProp.UsesPlottingAreaBackground |
					GalleryProp.BorderSupport |
					GalleryProp.UsesStackedValues);
			if (nParam == (int) Predefined.BarChart3DConstants.PictographOverlay )
				return 
					(GalleryProp.CanBeLine | 
					GalleryProp.Family1 |
					GalleryProp.Pyramidable |
					GalleryProp.Sharedable |
					GalleryProp.UsesPlottingAreaBackground |
					GalleryProp.BorderSupport |
					GalleryProp.UsesStackedValues|
					GalleryProp.UsesProgressive);
			return 0;
		}

		object IGalleryType.GetAttr(int nParam, GalleryAttribute nAttr, int value, PaintMarkBase df)
		{
			return null;
		}

		void IGalleryType.Paint(int nSide, PaintMarkBase df, out int nIncX, out int nIncY)
		{
			int p0;
			int p1 = df.m_xyValue, p2, p3, p4;
			// Centres the bar in its slot: with m_xyDist 20 and m_xyWidth 10, dw = 5, so the bar
			// starts 5 pixels in, in the direction of m_iXsig.
			int dw = (df.m_xyDist - df.m_xyWidth + 1) / 2;
			p0 = df.m_xyIndex + df.m_scaleInfo.m_iXsig * dw;
			// With side-by-side series the bar width is split into m_nSideBySide parts, and series
			// m_nSide takes its own part; the part's width is the distance between its two edges.
			if (df.m_scaleInfo.m_nSideBySide > 1)
			{
				p3 = p0 + df.m_scaleInfo.m_iXsig * DrawHelpers.MultiplyDivide(df.m_nSide + 1, df.m_xyWidth, df.m_scaleInfo.m_nSideBySide);
				p0 += df.m_scaleInfo.m_iXsig * DrawHelpers.MultiplyDivide(df.m_nSide, df.m_xyWidth, df.m_scaleInfo.m_nSideBySide);
				p2 = Math.Abs(p3 - p0);
			}
			else
				p2 = Math.Max(df.m_xyWidth / df.m_scaleInfo.m_nSideBySide, 1);
			if (df.m_bPaint)
			{
				Face fa;
				// Stacked 3D bars always draw left and right. When not detecting, or for the last
				// series, top and bottom are added: both for the first series, otherwise only one,
				// chosen by the sign of the value times m_dFactor.
				if (df.m_attributesThis.m_nStacked != 0 && df.IsType(ChartType.Chart3D))
				{
					fa = Face.LeftRight;
					if (!df.m_bDetecting || df.m_nCurSer == df.m_nLastSer)
					{
						if (df.m_nCurSer == df.m_nFirstSer)
							fa |= Face.Bottom | Face.Top;
						else
							fa |= df.m_dValue * df.m_dFactor > 0 ? Face.Bottom : Face.Top;
					}
				}
				else
					fa = Face.FrontBack;
				if(!df.m_bDetecting)
					fa |= (Face)df.m_attributesThis.m_nBorderEffect;
				p4 = df.m_xyZero;
				DrawBar(df, p0, p1, p2, p4, df.m_p3DMarker.z, df.m_zWidth, fa, df.m_dValue);
			}
			// After drawing, m_xyIndex holds the bar centre, so GetPointPos works from the middle
			// of the bar.
			df.m_xyIndex = p0 + df.m_scaleInfo.m_iXsig * p2 / 2;
			df.GetPointPos();
			if ((df.IsType(ChartType.CandleStick) || !df.IsType(ChartType.Chart3D)) &&
				df.m_attributesThis.m_nStacked == 0 &&
				!df.m_scaleInfo.m_bMultiStacked)
			{
				nIncX = 0; nIncY = 1;
			}
			else
			{
				nIncX = 1; nIncY = 0;
			}
		}

		internal static void DrawBar(PaintMarkBase df, int nX, int nY, int nWidth, int nZeroY, int nZ, int nDepth, Face aface, double dValue)
		{
			int index;
			Point3D pt1, pt2;
			Brush brshFace;
			Flag3D flags = 0;
			// The depth start is kept at 0 or more and the width at 1 or more. index, the gap
			// between the painter's zero pixel and this bar's base, is used only by Cylinder.
			nZ = Math.Max(nZ, 0);
			index = Math.Abs(df.m_xyZero - nZeroY);
			nWidth = Math.Max(nWidth, 1);
			// In 2D without borders, a bar whose top equals its base has the base moved by one
			// pixel so the two y values differ.
			if (nY == nZeroY && !df.IsType(ChartType.Chart3D) && !df.m_bBorders)
				nZeroY++;
			bool bRange = df.m_attributesThis.m_nGallery == Gallery.Range;
			// Range bars take their base from m_xyLastValue moved by the width away from nY,
			// clamped into m_rcChart; if that lands on nY nothing is drawn.
			int pos = df.m_xyLastValue + (nZeroY < nY ? -nWidth : nWidth);
			if (df.m_scaleInfo.m_bHorizontal)
			{
				if (bRange)
				{
					nZeroY = Math.Min(pos, df.m_rcChart.Right);
					nZeroY = Math.Max(nZeroY, df.m_rcChart.Left);
					if (nZeroY == nY)
						return;
				}
				// Horizontal bars swap roles: the value extent becomes the width and x spans the
				// slot. The Face flags are shifted two bit positions, moving the bits two above
				// Left|Right down into them and the bits two below Top|Bottom up into them.
				int n = nWidth - 1;
				nWidth = nY - nZeroY;
				nY = nX + df.m_scaleInfo.m_iXsig * n;
				DrawHelpers.SwapInts(ref nX, ref nZeroY);
				nY -= 1; nZeroY -= 1;
				aface = (aface & ~(Face.Left | Face.Right | Face.Top | Face.Bottom)) |
					((Face)((int)aface >> 2) & (Face.Left | Face.Right)) |
					((Face)((int)aface << 2) & (Face.Top | Face.Bottom));
			}
			else if (bRange)
			{
				nZeroY = Math.Min(pos, df.m_rcChart.Bottom);
				nZeroY = Math.Max(nZeroY, df.m_rcChart.Top);
				if (nZeroY == nY)
					return;
			}
			pt1.x = nX; pt1.y = nY; pt1.z = nZ;
			pt2.x = nX + nWidth; pt2.y = nZeroY; pt2.z = nZ + nDepth;
			brshFace = df.m_nClipped != Outside.Inside ? df.m_brushClipped : null;
			if (df.m_scaleInfo.m_bHorizontal)
				flags |= Flag3D.Horizontal;
			if (df.IsType(ChartType.Bar3D))
				flags |= Flag3D.HBorder;
			// A nonzero side count draws a cylinder with that many sides, otherwise a box.
			if (df.m_attributesThis.m_nCylSides != 0)
				df.m_px3D.Cylinder(df.m_gx, pt1, pt2,
					df.m_brushFill, df.m_penBorder, brshFace, (int)df.m_attributesThis.m_nCylSides, aface, flags, 0, index);
			else
				df.m_px3D.Cube(df.m_gx, pt1, pt2,
					df.m_brushFill, df.m_penBorder, brshFace, aface, flags, 0, 0);
		}
	}
}
