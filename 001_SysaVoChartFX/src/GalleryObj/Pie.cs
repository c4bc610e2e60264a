using System;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Reflection;
#if (COMPACTFW)
using System.Windows.Forms.CompactFW;
using System.Design;
#else
#if (!SMARTDEVICECF)
using System.Windows.Forms;
using System.ComponentModel.Design;
#else
using System.Windows.Forms.CF;
#endif
#endif
using SysaVo.ChartFX;
using SysaVo.ChartFX.Design;
using SysaVo.ChartFX.Base;
using System.Diagnostics.CodeAnalysis;

namespace SysaVo.ChartFX.GalleryObj
{
	[ DesignerSerializer( "SysaVo.ChartFX.Designer.GalleryObjSerializer,ChartFX.Designer", typeof( CodeDomSerializer ) ) ]

	/// <summary>
	/// Pie gallery.
	/// </summary>
	public sealed class Pie : IGalleryType, IGalleryTypeHitTest, IRequiresDisplayInfo, IPersistable
	{
		private const int BORDER_SEPARATION = 10;

		private int m_nMinPerc;
		private PieOptions m_nFlags;
		private ExplodingMode m_nExpMode;
		private short m_bManual;
		private IDisplayInfo m_iDisplayInfo;

		/// <summary>
		/// Pie constructor
		/// </summary>
		public Pie()
		{
			Reset();
		}

		//
		private void Reset()
		{
			m_nMinPerc = 30;
			m_nFlags = PieOptions.Default;
			m_nExpMode = ExplodingMode.None;
			m_bManual = 20;
		}

		///
		void IPersistable.Serialize( bool bSerializing, IPersistBase persistBase )
		{
			if ( (persistBase.Flags & PersistBaseFlags.V511OrLater) != 0 )
			{
				uint flags = (uint) m_nFlags;

				flags = DrawHelpers.SerializeFlag ( persistBase, "Square", flags,  1, true, true );
				flags = DrawHelpers.SerializeFlag ( persistBase, "Shadows", flags,  2, false, true );
				flags = DrawHelpers.SerializeFlag ( persistBase, "LabelsInside", flags,  4, true, true );
				flags = DrawHelpers.SerializeFlag ( persistBase, "ShowLines", flags,  8, true, true );

				m_nFlags = (PieOptions) flags;
			}
			else
				m_nFlags = (PieOptions) persistBase.Serialize ( "Flags", m_nFlags, PieOptions.Default );

			persistBase.Serialize ( "MinPercentage", ref m_nMinPerc, 30 );
			persistBase.Serialize ( "SliceSeparation", ref m_bManual, (short)BORDER_SEPARATION );
			m_nExpMode = (ExplodingMode) persistBase.Serialize ( "ExplodingMode", m_nExpMode, ExplodingMode.None );
		}

		//
		void IGalleryType.Reset()
		{
		}

		//
		int IGalleryType.GetNumSeries( int nIndex )
		{
			return (1);
		}

		///
		GalleryProp IGalleryType.GetProperties( int nIndex )
		{
			return 
				GalleryProp.NoAxisDependent|
				GalleryProp.X|GalleryProp.Y|GalleryProp.Z
				|GalleryProp.NoHoles|GalleryProp.NoAxesMinMaxLabels
				|GalleryProp.NoXStaggered|GalleryProp.NoYStaggered
				;
		}

		///
		object IGalleryType.GetAttr( int nIndex, GalleryAttribute nAttr, int nSerie, PaintMarkBase m )
		{
			switch ( nAttr )
			{
				case GalleryAttribute.InitLocalProperties:
					Reset();
					break;
			}

			return (null);
		}

		//
		private void AdjustRects( PaintMarkBase m, ref Rectangle rc, out int nYLegendAttached, ref int rx2, ref int ry2, ref int rx, ref int ry )
		{
			int radiusX, radiusY;
			int decX, decY, maxX, maxY;
			int i, j, nPoints;

			if ( m.m_attributesThis.m_nSeparateSlice != 0 || m.IsMulti ( MultiFlag.SliceConfiguration ) || m_nExpMode != ExplodingMode.None )
			{
				if ( ( radiusX = m.m_attributesThis.m_nSeparateSlice ) == 0 && m_nExpMode == ExplodingMode.None )
					radiusX = m_bManual;
				
				if ( (m.IsMulti ( MultiFlag.SliceConfiguration )) )
				{
					for ( nPoints = m.m_data.Points, i = 0; i < nPoints; i++ )
					{
						m.BeginLoop();

						if ( ( radiusY = m.m_attributesThis.m_nSeparateSlice ) > radiusX )
							radiusX = radiusY;

						m.EndLoop ( 0, 1 );
					}

					m.m_nOldSer = m.m_nOldVal = -1;
				}

				if ( radiusX == 0 )
					decX = decY = 0;
				else
				{
					maxX = ( rc.Width / 2 ) * radiusX;
					maxY = ( rc.Height / 2 ) * radiusX;

					decX = maxX / ( 100+radiusX );
					decY = maxY / ( 100+radiusX );

					rc.Inflate( -decX, -decY );
				}
			}
		
			nYLegendAttached = 0;

			if ( m.IsType ( ChartType.Only3D ) )
			{
				i = m.m_px3D.Show3DView ? m.m_px3D.AngleX : 40;

				if ( i > 180 )
					i = 360-i;

				if ( i >= 90 )
					i = 180-i;

				if ( i >= 90 )
					i = 85;

				j = DrawHelpers.MultiplyDivide ( rc.Height, i, 90 );

				nYLegendAttached = DrawHelpers.MultiplyDivide ( rc.Height/3, i, 90 );

				rc.Height -= j;
				rc.Y += ( j-nYLegendAttached ) / 2;
			}
			
			rx = rc.Width/2;
			ry = rc.Height/2;		

			rx2 = ( rc.Left + rc.Right ) / 2;
			ry2 = ( rc.Top + rc.Bottom ) / 2;
		}

		//
		private Rectangle AdjustRects( PaintMarkBase m, out PercLabelInfo pli, out int rx2, out int ry2, out int rx, out int ry, out Rectangle rcNoLabelsZone, out bool bAdjusted, out int nHTable )
		{
			Rectangle rc = m.m_rcChart;
			int width, height;

			m.InitPercentageLabel ( out pli );

			bAdjusted = false;

			rcNoLabelsZone = rc;
			rcNoLabelsZone.Width++;
			rcNoLabelsZone.Height++;

			if ( m.IsType ( ChartType.Percentage ) )
			{
				width = pli.m_szSizeLabel.Width + BORDER_SEPARATION;
				height = pli.m_szSizeLabel.Height + BORDER_SEPARATION;

				int maxCX = rc.Width*(int)m_nMinPerc/100;
				int maxCY = rc.Height*(int)m_nMinPerc/100;

				if ( ( rc.Width-width*2 ) < maxCX )
				{
					width = ( rc.Width-maxCX )/2;
					bAdjusted = true;
				}

				rc.Width -= width*2;
				rc.X += width;

				if ( ( rc.Height-height*2 ) < maxCY )
				{
					height = ( rc.Height-maxCY )/2;
					bAdjusted = true;
				}

				rc.Height -= height*2;
				rc.Y += height;
			}

			DrawHelpers.GetSquareMetrics ( ref rc, m.IsType ( ChartType.Only3D ), out rx2, out ry2, out rx, out ry, ( m_nFlags & PieOptions.Square2 ) != 0 );

			AdjustRects ( m, ref rc, out nHTable, ref rx2, ref ry2, ref rx, ref ry );

			return rc;
		}

		//
		private int GetDecSep( int i, int j, int nCount )
		{
			if ( i == 0 )
			{
				switch ( m_nExpMode )
				{
					case ExplodingMode.All: return (m_bManual);
					case ExplodingMode.First: if ( j == 0 ) return (m_bManual); break;
					case ExplodingMode.Last: if ( j == (nCount-1) ) return (m_bManual); break;
				}
			}

			return (i);
		}

		//
		void IGalleryType.Paint ( int nIdx, PaintMarkBase m, out int nAddW, out int nAddH )
		{
			int rx, ry, rx2, ry2, nHTable;
			double dAngle, dSweepAngle, d, d2, d3, d5, dAngleY, dSweepAngleDiv4, dAux;
			Rectangle rcPie, rcNoLabels, rcPie3, rcSeccParam;
			bool bIsTable;
			int i, j, k;
			Flag3D flags = 0;
			Rectangle Rect, rcLabel, rcTemp;
			PercLabelInfo pli;
			bool bAdjusted;
			Region regionControl, regionControlAux;
			int nNewLabelX, nNewLabelY, nXInt, nYInt, nXExt, nYExt;
			int nLeftLabelY = 0, nRightLabelY = 0;

			nAddW = 1;
			nAddH = 0;

			bIsTable = m.IsType ( ChartType.Only3D );
			bool bSeparateSlice = m.m_attributesThis.m_nSeparateSlice != 0 || 
				m.IsMulti ( MultiFlag.SliceConfiguration ) || ( m_nExpMode != ExplodingMode.None );

			rcPie = AdjustRects ( m, out pli, out rx2, out ry2, out rx, out ry, out rcNoLabels, out bAdjusted, out nHTable );

			if ( rx == 0 || ry == 0 )
				return;

			if ( nHTable <= 0 )
				bIsTable = false;

			IData data = m.m_data;
			int nPoints = data.Points;
			int dir = 1;
			
			dAngle = -90; // Starting angle
			dAngleY = ( bSeparateSlice && bIsTable ) ? 0 : m.m_px3D.AngleY;

			i = j = 0;

			if ( dAngleY != 0 )
			{
				m.m_nCurVal = 0;
				m.BeginLoop();

				double dxx = dAngleY*m.m_dTotalSeries/360;

				for ( k = 0; k < nPoints; k++ )
				{
					dAux = Math.Abs(data.NoHiddenValue( data.GetDataIndex( m.m_nCurSer, k ) ) );
					dxx += dAux;

					if ( (dxx) > m.m_dTotalSeries )
					{
						dAngle = -90 + (dxx - dAux)/m.m_dTotalSeries*360;
						j = k;
						break;
					}
				}
			}

			d2 = dAngle;

			if ( m.m_attributesThis.m_nGallery == Gallery.Donut )
			{
				rcSeccParam = rcPie;
				rcSeccParam.Inflate ( -(rx/2), -(ry/2) );
				flags |= Flag3D.IsDonut;
			}
			else
				rcSeccParam = Rectangle.Empty;

			rcPie3 = rcLabel = Rectangle.Empty;

			if ( bAdjusted )
			{
				regionControlAux = new Region ( rcNoLabels );
				regionControl = m.m_gx.Clip;
				m.m_gx.Clip = regionControlAux;
			}
			else
			{
				regionControl = null;
				regionControlAux = null;
			}

			// There we go, as usual, walking as we paint
			int iCurrentPoint;

			k = j;
			i = 0;

			while ( i < nPoints )
			{
				k %= nPoints;
				iCurrentPoint = k;

				m.m_nCurVal = iCurrentPoint;
				m.BeginLoop();

				if ( m.m_dTotalSeries == 0 )
					break;

				if ( m.m_dAcumMax > m.m_dTotalSeries )
					m.m_dAcumMax -= m.m_dTotalSeries;

				d = m.m_dMarkerValue/m.m_dTotalSeries;

				if ( !( d <= 0 ) )
				{
					d3 = d*360;
					d5 = dir*d3;

					dSweepAngle = dAngle + d5;
					dSweepAngleDiv4 = dAngle + d5/2;
					DrawHelpers.NormalizeDegrees ( ref dSweepAngle );
					DrawHelpers.NormalizeDegrees ( ref dSweepAngleDiv4 );

					if ( dir > 0 && ( dSweepAngle>90 && dSweepAngle<270 ) )
					{
						dir = -1;
						k = j;
						dAngle = d2;
						m.m_dAcumMax = 0;
						i--;
					}
					else
					{
						#region Exploding logic

						int nExplosion, nXDisp, nYDisp;
						double x, y, dLabelAngle;

						nExplosion = GetDecSep ( m.m_attributesThis.m_nSeparateSlice, iCurrentPoint, nPoints );
						nXDisp = nYDisp = 0;

						m.SelectObjects();

						Rect = rcPie;
						rcTemp = rcSeccParam;

						if ( nExplosion != 0 )
						{
							nYDisp = nExplosion*rx/100;
							DrawHelpers.GetPointOnCircleInt ( dSweepAngleDiv4, nYDisp, nYDisp*ry/rx, 0, 0, out nXDisp, out nYDisp );

							Rect.Offset ( nXDisp, nYDisp );
							rcTemp.Offset ( nXDisp, nYDisp );
						}

						if ( m.IsType ( ChartType.Pyramid ) || bSeparateSlice )
						{
							flags |= Flag3D.Cylinder3D;
						}
						else
							flags &= (~Flag3D.Cylinder3D);

						m.m_px3D.SelectMarker ( m.m_gx, m.m_nCurSer, iCurrentPoint );

						#endregion

						if ( rx != ry )
						{
							x = DrawHelpers.GetAngle ( dAngle, rx, ry );

							if ( d5 == 360 )
								y = 360;
							else
								y = DrawHelpers.GetAngle ( dAngle+d5, rx, ry )-x;

							if ( dir < 0 && y > 0 )
								y -= 360;

							if ( dir > 0 && y < 0 )
								y += 360;

							dLabelAngle = DrawHelpers.GetAngle ( dSweepAngleDiv4, rx, ry );
						}
						else
						{
							y = d5;
							x = dAngle;
							dLabelAngle = dSweepAngleDiv4;
						}

						bool bShadows;

						if ( m.m_attributesThis.m_nScheme != 0 && m.m_attributesThis.m_nScheme != Scheme.Monochrome )
						{
							bShadows = false;
						}
						else
							bShadows = ( ( m_nFlags & PieOptions.Shadows2 ) != 0 );

						m.m_px3D.PieSlice ( m.m_gx, ref Rect, x, y, m.m_brushFill, m.m_penBorder, flags, nHTable, ref rcTemp, bSeparateSlice, bShadows );

						#region Drawing the percentage label stuff

						string pStr = null;
						
						if ( m.IsType ( ChartType.Percentage ) )
						{
							pStr = m.GetPercentageLabel ( pli, d );
							pStr = m.m_attributesThis.m_axis.GetPointLabel( pStr, m.m_nCurSer, m.m_nCurVal );
						}

						if ( pStr != null )
						{
							Size size = m.m_gx.MeasureString ( pStr, m.m_fontLabels ).ToSize();

							System.Drawing.Color aux = m.m_attributesThis.m_clrLabel;
							StringAlignment al = StringAlignment.Near;
							StringAlignment al2 = StringAlignment.Near;
							nNewLabelX = 0;
							nNewLabelY = 0;

							Pen pen = new Pen ( aux );
							bool bDone = false;

							if ( (rcSeccParam.IsEmpty) && ( ( m_nFlags & PieOptions.LabelsInside2 ) != 0 ) )
							{
								double pos, pos2;
								double a = x;
								double b = x+y;
								DrawHelpers.NormalizeDegrees ( ref a );
								DrawHelpers.NormalizeDegrees ( ref b );

								if ( d5 < 0 )
									DrawHelpers.SwapDoubles ( ref a, ref b );

								double ang1 = Math.Tan ( DrawHelpers.DegToRad(a) );
								double ang2 = Math.Tan ( DrawHelpers.DegToRad(b) );

								if ( Math.Abs(d5) > 270 )
									pos = pos2 = 0;
								else if ( (a >=270) && (b >= 270) )
								{
									pos2 = (size.Width*ang1*ang2-size.Height*ang1)/(ang1-ang2);
									pos = pos2/ang1;
								}
								else if ( (a >=270) && b <= 90 )
								{
									pos = size.Height/(ang2-ang1);
									pos2 = pos*ang1;
								}
								else if ( (a >=270) )
								{
									pos = pos2 = 0;
								}
								else if ( (a <=90) && b <= 90 )
								{
									pos = (size.Width*ang1+size.Height)/(ang2-ang1);
									pos2 = pos*ang2-size.Height;
								}
								else if ( (a <=90) && b <= 180 )
								{
									pos = -(size.Width*ang1)/(ang1-ang2);
									pos2 = pos*ang2;
								}
								else if ( (a <=90) )
								{
									pos = -size.Width;
									pos2 = 0;
								}
								else if ( (a <=180) && b <= 180 )
								{
									pos = (size.Height-size.Width*ang1)/(ang1-ang2);
									pos2 = pos*ang2;
								}
								else if ( (a <=180) && b <= 270 )
								{
									pos2 = -(size.Height*ang2)/(ang2-ang1);
									pos = pos2/ang2-size.Width;
								}
								else if ( (a <=180) )
								{
									pos = -size.Width;
									pos2 = -size.Height;
								}
								else if ( (b <=180) )
								{
									pos = 0;
									pos2 = -size.Height;
								}
								else
								{
									pos2 = -((size.Width*ang1+size.Height)*ang2)/(ang2-ang1);
									pos = (pos2+size.Height)/ang1;
								}

								rcLabel.X = (int)pos+rx2+nXDisp;
								rcLabel.Y = (int)pos2+ry2+nYDisp;
								rcLabel.Size = size;

								if ( DrawHelpers.MoveRectToEdge ( ref rcLabel, ref Rect, DrawHelpers.DegToRad ( dLabelAngle ) ) )
								{
									nNewLabelX = rcLabel.X;
									nNewLabelY = rcLabel.Y;
									bDone = true;
								}
							}

							if ( !bDone )
							{
								if ( ( m_nFlags & PieOptions.ShowLines2 ) == PieOptions.ShowLines2 )
								{
									int toCX = m.XScrToPrn ( BORDER_SEPARATION );
									int toCY = ry*toCX/rx;
									int nDy = ( dSweepAngleDiv4 > (180) ) ? 1 : -1;
									int nXEdge;

									al2 = StringAlignment.Center;

									if ( dSweepAngleDiv4 > (90) && dSweepAngleDiv4 < (270) )
									{
										al = StringAlignment.Far;
										nNewLabelX = rcPie.Left-toCX;
										nNewLabelY = nLeftLabelY;
										nXEdge = rcPie.Left;
									}
									else
									{
										al = StringAlignment.Near;
										nNewLabelX = rcPie.Right+toCX;
										nNewLabelY = nRightLabelY;
										nXEdge = rcPie.Right;
									}

									DrawHelpers.GetPointOnCircleInt ( dSweepAngleDiv4, rx-toCX, ry-toCY, rx2+nXDisp, ry2+nYDisp, out nXInt, out nYInt );
									DrawHelpers.GetPointOnCircleInt ( dSweepAngleDiv4, rx+toCX, ry+toCY, rx2+nXDisp, ry2+nYDisp, out nXExt, out nYExt );

									// Line from center to left-right
									if ( nYExt >= nNewLabelY )
									{
										nNewLabelY = nYExt;
										m.m_gx.DrawLine ( pen, nXInt, nYInt, nXExt, nYExt );
										m.m_gx.DrawLine ( pen, nXExt, nYExt, nNewLabelX, nNewLabelY );
									}
									else
									{
										int nXCircle, nYCircle;

										DrawHelpers.GetPointOnCircleInt ( dSweepAngleDiv4, rx+2, ry+2, rx2, ry2, out nXCircle, out nYCircle );

										if ( ( nDy*nNewLabelY ) < ( nDy*nYCircle ) )
										{
											int nXAux, nYAux;

											if ( nYExt != ry2 )
											{
												nXAux = (nNewLabelY-ry2)*(nXExt-rx2)/(nYExt-ry2)+rx2;
												nYAux = nNewLabelY;
											}
											else
											{
												nYAux = (nNewLabelX-rx2)*(nYExt-ry2)/(nXExt-rx2)+ry2;
												nXAux = nNewLabelX;
											}

											if ( ( dSweepAngleDiv4>90 && dSweepAngleDiv4<270 ) && nXAux < nXEdge || ( ( dSweepAngleDiv4<=90 || dSweepAngleDiv4>=270 ) && nXAux > nXEdge ) )
											{
												nXAux = nXEdge;
												nYAux = (nXAux-rx2)*(nYExt-ry2)/(nXExt-rx2)+ry2;
											}

											m.m_gx.DrawLine ( pen, nXInt, nYInt, nXAux, nYAux );
											m.m_gx.DrawLine ( pen, nXAux, nYAux, nNewLabelX, nNewLabelY );
										}
										else
										{
											m.m_gx.DrawLine ( pen, nXInt, nYInt, nXCircle, nYCircle );
											if ( ( nNewLabelY-nYCircle ) > ( size.Height/3 ) )
											{
												m.m_gx.DrawLine ( pen, nXCircle, nYCircle, nXEdge, nYCircle );
												m.m_gx.DrawLine ( pen, nXEdge, nYCircle, nNewLabelX, nNewLabelY );
											}
											else
												m.m_gx.DrawLine ( pen, nXCircle, nYCircle, nNewLabelX, nYCircle );
										}
									}

									if ( dSweepAngleDiv4 > (90) && dSweepAngleDiv4 < (270) )
										nLeftLabelY = nNewLabelY+size.Height;
									else
										nRightLabelY = nNewLabelY+size.Height;
								}
								else
								{
									DrawHelpers.GetPointOnCircleInt ( dSweepAngleDiv4, rx, ry, rx2+nXDisp, ry2+nYDisp, out nNewLabelX, out nNewLabelY );

									rcLabel.Size = size;

									if ( dSweepAngleDiv4 > 90 && dSweepAngleDiv4 < 270 )
									{
										al = StringAlignment.Far;
										rcLabel.X = nNewLabelX-size.Width;
									}
									else
									{
										al = StringAlignment.Near;
										rcLabel.X = nNewLabelX;
									}

									if ( dSweepAngleDiv4 > 180 )
									{
										al2 = StringAlignment.Far;
										rcLabel.Y = nNewLabelY-size.Height;
									}
									else
									{
										al2 = StringAlignment.Near;
										rcLabel.Y = nNewLabelY;
									}

									Rectangle rcInt;

									if ( bIsTable && dSweepAngleDiv4 < 180 )
									{
										rcLabel.Y += nHTable+1;
										nNewLabelY += nHTable+1;
									}
									rcInt = Rectangle.Intersect ( rcPie3, rcLabel );

									if ( !rcInt.IsEmpty )
									{
										int nDif;

										if ( dSweepAngleDiv4 >= 45 && dSweepAngleDiv4 < 135 )
										{
											nDif = Math.Abs(rcPie3.Bottom-rcLabel.Top) + 1;
											nNewLabelY += nDif;
											rcLabel.Y += nDif;
										}
										else if ( dSweepAngleDiv4 >= 135 && dSweepAngleDiv4 < 225 )
										{
											nDif = Math.Abs(rcPie3.Left-rcLabel.Right) + 1;
											nNewLabelX -= nDif;
											rcLabel.X -= nDif;
										}
										else if ( dSweepAngleDiv4 >= 225 && dSweepAngleDiv4 < 315 )
										{
											nDif = Math.Abs(rcPie3.Top-rcLabel.Bottom) + 1;
											nNewLabelY -= nDif;
											rcLabel.Y -= nDif;
										}
										else
										{
											nDif = Math.Abs(rcPie3.Right-rcLabel.Left) + 1;
											nNewLabelX += nDif;
											rcLabel.X += nDif;
										}
									}

									rcPie3 = rcLabel;
								}
							}

							pen.Dispose();

							DrawText text = new DrawText ( m.m_attributesThis.m_clrLabel, al, al2 );
							text.DrawString ( m.m_gx, m.m_fontLabels, pStr, new Point(nNewLabelX, nNewLabelY) );
						}

						#endregion
						dAngle += d5;
						m.EndLoop(0,0);
					}
				}

				i ++;
				k += nPoints + dir;
			}

			if ( regionControlAux != null )
			{
				m.m_gx.Clip = regionControl;
				regionControlAux.Dispose();
			}

			m.m_nValues -= nPoints-1;
			m.m_nCurVal = m.m_nLastVal;
		}

		///
		bool IGalleryTypeHitTest.HitTest ( int nIdx, PaintMarkBase m, int nX, int nY, ref IUIObject iui )
		{
			if ( m.m_dTotalSeries == 0 )
				return false;
		
			bool bIsTable = m.IsType ( ChartType.Only3D );
			int rx2, ry2, height, width, nHTable;
			bool bAdjusted, bSeparateSlice;
			Rectangle rcNoLabels;
			PercLabelInfo pli;

			AdjustRects ( m, out pli, out rx2, out ry2, out width, out height, out rcNoLabels, out bAdjusted, out nHTable );

			if ( width == 0 || height == 0 )
				return false;
			
			bSeparateSlice = m.m_attributesThis.m_nSeparateSlice != 0 || 
				m.IsMulti ( MultiFlag.SliceConfiguration ) || ( m_nExpMode != ExplodingMode.None );

			int nDesplY = ry2-nY;
			int nDesplX = nX-rx2;
			int nRadio = (int)Math.Sqrt(nDesplX*nDesplX+nDesplY*nDesplY);

			double dAngleY;
			double dAngleYRad = Math.Atan2((double)nDesplY/(double)height, (double)nDesplX/(double)width);
			double dAngleYManage = DrawHelpers.RadToDeg(dAngleYRad);
			if(dAngleYRad < 0)
				dAngleYRad += Math.PI*2;
			IData data = m.m_data;
			int nIndex, nPoints = data.Points;
			dAngleY = 90 - ( ( bSeparateSlice && bIsTable ) ? 0 : m.m_px3D.AngleY );
			DrawHelpers.NormalizeDegrees(ref dAngleY);
			dAngleY = DrawHelpers.DegToRad(dAngleY);

			if (dAngleYRad > dAngleY)
			{
				nIndex = 0;
				while ( dAngleY >= 0 )
				{
					dAngleY -= Math.Abs(data.NoHiddenValue( 
						data.GetDataIndex ( m.m_nCurSer, nIndex ) ) / m.m_dTotalSeries * 2 * Math.PI);
					nIndex++;
				}
				nIndex--;
				dAngleY += Math.Abs(data.NoHiddenValue( 
					data.GetDataIndex ( m.m_nCurSer, nIndex ) ) / m.m_dTotalSeries * 2 * Math.PI);
				dAngleY += Math.PI*2;
			}
			else
				nIndex = 0;
			for ( ; nIndex < nPoints; nIndex++ )
			{
				double dVal = data.NoHiddenValue( data.GetDataIndex ( m.m_nCurSer, nIndex ) );

				dAngleY -= Math.Abs(dVal / m.m_dTotalSeries * 2 * Math.PI);

				if ( dAngleY < dAngleYRad )
				{
					int nAuxH = 0;
					int nAuxV = 0;
					int nAuxH2 = 0;
					int nAuxV2 = 0;

					m.SelectPoint ( m.m_nCurSer, nIndex );

					int nDef = GetDecSep ( m.m_attributesThis.m_nSeparateSlice, nIndex, nPoints );
					int nAu1, nAu2;

					if ( nDef != 0 )
					{
						nAuxH2 = nDef*width/100;
						nAuxV2 = nDef*height/100;
					}

					DrawHelpers.GetPointOnCircleInt(dAngleYManage, width + nAuxH2, height + nAuxV2, 0, 0, out nAu1, out nAu2);
					nAuxV = (int)Math.Sqrt(nAu1*nAu1+nAu2*nAu2);

					if ( nIdx == 13 )
					{
						nAuxH2 += width / 2;
						nAuxV2 += height / 2;
					}

					if ( nAuxH2 != 0 || nAuxV2 != 0 ) 
					{
						DrawHelpers.GetPointOnCircleInt(dAngleYManage, nAuxH2, nAuxV2, 0, 0, out nAu1, out nAu2);
						nAuxH = (int)Math.Sqrt(nAu1*nAu1+nAu2*nAu2);
					}

					if (nRadio > nAuxV || nRadio < nAuxH)
						break;

					m.m_nCurVal = nIndex;

					return true;
				}
			}

			return false;
		}

		//
		void IRequiresDisplayInfo.SetDisplayInfo ( IDisplayInfo displayInfo ) { m_iDisplayInfo = displayInfo; }

		//
		private void SetBoolFlag ( PieOptions nFlags, bool bSet )
		{
			if ( bSet )
				m_nFlags |= nFlags;
			else
				m_nFlags &= (~nFlags);

			if ( m_iDisplayInfo != null )
				m_iDisplayInfo.Repaint();
		}
		
		/// <summary>
		/// Minimum percentage containable.
		/// </summary>
		[ EldevexDescription ( "Pie.MinPercentage" ), DefaultValue ( 30 ), NotifyParentProperty( true ) ]
		public int MinPercentage
		{
			set { m_nMinPerc = Math.Max ( 0, Math.Min (value,100) ); }
			get { return (m_nMinPerc); }
		}

		/// <summary>
		/// If true, Pie Gallery will be drawn inside a square, even if dimensions
		/// of the Freezone are not equal.
		/// </summary>
		[ EldevexDescription ( "Pie.Square" ), DefaultValue ( true ), NotifyParentProperty( true ) ]
		public bool Square
		{
			set { SetBoolFlag ( PieOptions.Square2, value ); }
			get { return ( ( m_nFlags & PieOptions.Square2 ) != 0 ); }
		}

		/// <summary>
		/// If true, when the depth of the gallery is non-zero,
		/// shadows will be drawn.
		/// </summary>
		[ EldevexDescription ( "Pie.Shadows" ), DefaultValue ( false ), NotifyParentProperty( true ) ]
		public bool Shadows
		{
			set { SetBoolFlag ( PieOptions.Shadows2, value ); }
			get { return ( ( m_nFlags & PieOptions.Shadows2 ) != 0 ); }
		}

		/// <summary>
		/// If true, labels will be drawn inside the gallery
		/// to get some extra relation-slice.
		/// </summary>
		[ EldevexDescription ( "Pie.LabelsInside" ), DefaultValue ( true ), NotifyParentProperty( true ) ]
		public bool LabelsInside
		{
			set { SetBoolFlag ( PieOptions.LabelsInside2, value ); }
			get { return ( ( m_nFlags & PieOptions.LabelsInside2 ) != 0 ); }
		}

		/// <summary>
		/// If true, it'll show lines for Pie gallery.
		/// </summary>
		[ EldevexDescription ( "Pie.ShowLines" ), DefaultValue ( true ), NotifyParentProperty( true ) ]
		public bool ShowLines
		{
			set { SetBoolFlag ( PieOptions.ShowLines2, value ); }
			get { return ( ( m_nFlags & PieOptions.ShowLines2 ) != 0 ); }
		}

		/// <summary>
		/// Allow to show the slices exploded
		/// </summary>
		[ EldevexDescription ( "Pie.ExplodingMode" ), DefaultValue ( ExplodingMode.None ), NotifyParentProperty( true ) ]
		public ExplodingMode ExplodingMode
		{
			set 
			{ 
				m_nExpMode = value; 

				if ( m_iDisplayInfo != null )
					m_iDisplayInfo.Repaint();
			}
			get { return (m_nExpMode); }
		}

		/// <summary>
		/// Separation between the slices for Pie charts.
		/// </summary>
		[ EldevexDescription ( "Pie.SliceSeparation" ), DefaultValue ( (short)20 ), NotifyParentProperty( true ) ]
		public short SliceSeparation
		{
			set 
			{ 
				m_bManual = value; 

				if ( m_iDisplayInfo != null )
					m_iDisplayInfo.Repaint();
			}
			get { return (m_bManual); }
		}

		private enum PieOptions
		{
			Square2 = 0x0001,
			Shadows2 = 0x0002,
			LabelsInside2 = 0x0004,
			ShowLines2 = 0x0008,

			Default = Square2|LabelsInside2|ShowLines2,
		}
	}
}
