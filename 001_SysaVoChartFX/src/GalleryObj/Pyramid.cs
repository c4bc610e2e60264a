/*
 * Draws a single-series pyramid whose slices stack down from the apex, each slice's height chosen
 * so that its area, not its height, matches its share of the series total. Paint walks the points
 * in order through BeginLoop and EndLoop on the shared PaintMarkBase and draws each non-zero point
 * as a Cylinder segment from the previous depth to the new one. It can also place a percentage
 * label in the middle of each slice. In detection mode, labels are skipped and a positive
 * DetectCheck stops painting early.
 */
using System;
using System.Drawing;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Design;
using SysaVo.ChartFX.Base;
using System.Diagnostics.CodeAnalysis;

namespace SysaVo.ChartFX.GalleryObj
{
	/// <summary>
	/// Pyramid gallery.
	/// </summary>
	public sealed class Pyramid : IGalleryType
	{
		//
		void IGalleryType.Reset()
		{
		}

		//
		int IGalleryType.GetNumSeries ( int nIndex )
		{
			return (1);
		}

		///
		GalleryProp IGalleryType.GetProperties ( int nIndex )
		{
			return GalleryProp.NoAxisDependent|GalleryProp.X|GalleryProp.Y|GalleryProp.Z
				|GalleryProp.NoHoles|GalleryProp.NoAxesMinMaxLabels
				|GalleryProp.NoXStaggered|GalleryProp.NoYStaggered|GalleryProp.NoAxes;
		}

		///
		object IGalleryType.GetAttr ( int nIndex, GalleryAttribute nAttr, int nSerie, PaintMarkBase m )
		{
			return (null);
		}

		//
		void IGalleryType.Paint ( int nIdx, PaintMarkBase m, out int nAddW, out int nAddH )
		{
			Point3D from, to;	/* Temporal marker from point and to point */
			double value, acum;
			int ba, i, auxOff;

			Flag3D flags = 0;
			nAddW = 1;
			nAddH = 0;

			PercLabelInfo pli;
			m.InitPercentageLabel ( out pli );
			IData data = m.m_data;
			int i1 = data.Points;

			// In 3D mode without Show3DView, the chart rectangle loses this offset on its width
			// and height, and its top moves down by the same amount.
			auxOff = m.IsType ( ChartType.Only3D ) && !m.m_px3D.Show3DView ? (int)(m.m_scaleInfo.m_zMax*.7071) : 0;

			Rectangle rc = m.m_rcChart;

			rc.Width -= auxOff;
			rc.Y += auxOff;
			rc.Height -= auxOff;

			// h2 is the whole triangle's area and eq is its height-to-width slope.
			double h2 = (double)rc.Height*(double)rc.Width/2;
			double eq = (double)rc.Height/(double)rc.Width;
			int nYdepth = rc.Top;
			int nAcum = 0;
			Face faceToDraw = (Face)GalleryFaces.TriWallStyle | (Face)m.m_attributesThis.m_nBorderEffect;
			int MaxHeight = rc.Height;
			int MaxWidth = rc.Width;
			int midleWidth = (rc.Right + rc.Left)/2;
			DrawText f3 = new DrawText ( m.m_attributesThis.m_clrLabel, StringAlignment.Near, StringAlignment.Far );
			from = new Point3D();
			to = new Point3D();
			bool needLeave = false;
			for ( i = 0; i < i1; i ++ )
			{
				from.x =  rc.Left; from.y = nYdepth; from.z = 0;
				m.m_nCurVal = i;
				m.BeginLoop ();
				if ( m.m_dMarkerValue != 0 )
				{
					value = m.m_dMarkerValue/m.m_dTotalSeries;
					acum = m.m_dAcumMax*h2/m.m_dTotalSeries;
					// The depth comes from inverting area = y²/(2·eq). For example, with height
					// 100 and width 200, h2 is 10000 and eq is 0.5; a 25% share gives acum 2500
					// and nAcum 50, so a quarter of the area fills the top half.
					nAcum = (int)Math.Sqrt(2*acum*eq);
					nYdepth = rc.Top + nAcum;
					ba = MaxHeight - nAcum;
					to.x = rc.Right;
					to.y = nYdepth;
					to.z = m.m_scaleInfo.m_zMax;

					if ( m.IsType ( ChartType.Only3D ) )
					{
						flags |= Flag3D.Cylinder3D;
					}
					else
						flags &= (~Flag3D.Cylinder3D);

					m.SelectObjects();
					m.m_px3D.SelectMarker ( m.m_gx, m.m_nCurSer, i );
					// Only the last point adds Face.Top, which closes the base of the stack.
					m.m_px3D.Cylinder(m.m_gx, from, to, m.m_brushFill, m.m_penBorder, null, 
						Math.Max((int)Math.Abs(m.m_attributesThis.m_nCylSides), 4),
						i < (i1-1) ? faceToDraw : faceToDraw | Face.Top, flags, MaxHeight, ba );

					// While detecting, nothing after this check runs for the point, so no labels
					// are drawn.
					if ( m.m_bDetecting )
					{
						if ( m.DetectCheck() )
						{
							needLeave = true;
							break;
						}
						else
							continue;
					}

					if ( m.IsType ( ChartType.Percentage ) || pli.m_nLabelCount != 0 )
					{
						// The label's x position runs from the center in proportion to the depth
						// reached, which follows the widening slope of the triangle.
						from.x = midleWidth + DrawHelpers.MultiplyDivide( ((MaxHeight - ba) + ( to.y-from.y-m.m_cyLabel )/2), MaxWidth/2, MaxHeight);
						from.y = ( from.y + to.y )/2;
						from.z = (int)(m.m_scaleInfo.m_zMax/2);
						Point pp = m.m_px3D.Proyect ( ref from );

						string s = m.GetPercentageLabel ( pli, value );
						s = m.m_attributesThis.m_axis.GetAxisLabel( s );

						f3.Color = m.m_attributesThis.m_clrLabel;
						f3.DrawString ( m.m_gx, m.m_fontLabels, s, pp );
					}
				}
		
				m.EndLoop(0, 0);		
			}

			f3.Dispose();

			// An early stop leaves m_nValues and m_nCurVal as they are and reports no added size.
			if ( needLeave )
			{
				nAddW = nAddH = 0;
				return;
			}

			// Only one value step is kept for the whole series.
			m.m_nValues -= i1-1;
			m.m_nCurVal = m.m_nLastVal;
		}
	}
}
