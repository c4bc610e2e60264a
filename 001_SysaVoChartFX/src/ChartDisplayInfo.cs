/*
 * Holds per-chart layout and display state and answers display queries from the chart's other
 * parts. The constructor marks all four margins pending and caches the screen DPI once per
 * process. GetMargins then applies axis base bounds and recomputes minimum margins from 3D depth,
 * legend, user and style margins before handing them out, clearing the pending flags. Other
 * methods prepare drawing: axis bounds for category charts, horizontal orientation, the scan order
 * of series and points in 3D, the watermark with its version text, and screen-to-printer scaling.
 * GetInfoString expands a mask of %-codes into text built from the chart's data, labels and tags.
 */
using System;
using System.Text;
using System.Drawing;
using System.Reflection;
using System.Security;
using System.Windows.Forms;
using System.Diagnostics;

using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
internal sealed partial class ChartDisplayInfo : ScaleInfoBase, IDisplayInfo
{
	/// <summary>
	/// Shared by all charts; 0 means not yet measured, and XScrToPrn divides by it when scaling to
	/// printer units.
	/// </summary>
	internal static int DpiX	= 0;

	internal Chart OwnerChart;
	internal SetPropFlag PendingSetProp;
	RECT _minMargins;

	internal static int DpiY;
	internal static Image WatermarkImage = null;

	internal ChartDisplayInfo(Chart chart) : base()
	{
		this.OwnerChart = chart;
		m_bNeedResize = true;
		m_nValidated = 0;
		m_nLogX = m_nLogY = 0;
		m_nScrollPos = 0;
		m_xyDist = 0;
		m_zDist = m_zMax = 0;
		m_nRemainder = 0;
		m_wPaint = PaintBar.Legacy;
		m_dwFlags = ScaleFlag.Title|ScaleFlag.Border;
		PendingSetProp = SetPropFlag.Left|SetPropFlag.Top|SetPropFlag.Right|SetPropFlag.Bottom;

		// Measured once from a temporary Label's graphics; DpiY is set alongside and has no
		// sentinel of its own.
		if(DpiX == 0)
		{
			Label label = new Label();
			Graphics g = label.CreateGraphics();
			if(g != null)
			{
				DpiX = (int)g.DpiX;
				DpiY = (int)g.DpiY;
			}
			g.Dispose();
			label.Dispose();
		}
	}

	/// <summary>
	/// Runs CalcChartMargin a second time only if the first pass left the resize flag set, then
	/// clears the flag either way.
	/// </summary>
	internal void ResizeIfNeeded(IGraphicsEx gr, bool bDesigner, ref Rectangle rc, int nMargin)
	{
		if(m_bNeedResize)
			CalcChartMargin(gr, ref rc, bDesigner);

		if(m_bNeedResize)
			CalcChartMargin(gr, ref rc, bDesigner);

		m_bNeedResize = false;
	}

	internal void ApplyAxisBounds()
	{
		Axis x = OwnerChart.axisX;
		// Only horizontal chart types with X values keep the axis's own scale; all others get a
		// category range.
		bool bXData = OwnerChart.dataGrid.xValues.HasData && (OwnerChart.galleryInfo.m_dwTypeProp & ChartType.Horz) != 0;

		if(!bXData)
		{
			// Each point sits at an integer with half a unit either side: ScaleMin 0 and 5 points
			// give -0.5 to 4.5, while NoZero starts at 1, giving 0.5 to 5.5.
			if(((ScaleFlag)x.StyleFlags & ScaleFlag.NoZero) != 0)
				x.BaseMin = 1;
			else
				x.BaseMin = x.ScaleMin;
			x.BaseMin -= .5;
			x.BaseMax = x.BaseMin + OwnerChart.dataGrid.pointCount;
			// Inversion is expressed by swapping the bounds, so BaseMin can exceed BaseMax.
			if(((ScaleFlag)x.StyleFlags & ScaleFlag.Invert) != 0)
			{
				double d = x.BaseMin;
				x.BaseMin = x.BaseMax;
				x.BaseMax = d;
			}
		}
		else
		{
			x.BaseMin = x.ScaleMin;
			x.BaseMax = x.ScaleMax;
		}
	}

	internal void UpdateHorizontalFlag()
	{
		// Multi-horizontal types count as horizontal unless the chart is stacked 3D.
		m_bHorizontal = OwnerChart.galleryInfo.IsType(ChartType.Horz) ||
			((OwnerChart.galleryInfo.m_dwTypeProp & ChartType.MultiHorz) != 0 && !OwnerChart.IsStacked3D(null, MultiFlag.AnyOrMissing));
	}

	/// <summary>
	/// Reads the file version of the assembly's file; an assembly without a location gives null, so
	/// the caller falls back to the assembly name version.
	/// </summary>
	string GetAssemblyVersion(Assembly a)
	{
		if(a.Location == null || a.Location.Length==0)
			return null;

		FileVersionInfo fvi = FileVersionInfo.GetVersionInfo(a.Location);
		return string.Format(OwnerChart.CurrentCulture, "Version {0}.{1}.{2}.{3}", fvi.FileMajorPart, fvi.FileMinorPart, fvi.FileBuildPart, fvi.FilePrivatePart);

	}

	internal void DrawWatermark(IGraphicsEx g, float fTransparency)
	{
		// Loaded lazily into a static field shared by all charts; a failed load leaves it null and
		// is retried on the next call.
		if(WatermarkImage == null)
			WatermarkImage = (Image)DrawHelpers.LoadResource("Watermark.png", true);

		Image img = WatermarkImage;
		if(img != null)
		{
			Rectangle rc = m_rcChart;
			DrawHelpers.DrawImageMode(g, ref rc, img, ImageMode.BestFitAuto, OwnerChart.InsideColor, fTransparency);

			string sVer;
			Assembly asm = Assembly.GetAssembly(GetType());
			try
			{
				sVer = GetAssemblyVersion(asm);
			}
			catch(SecurityException)
			{
				sVer = null;
			}

			if(sVer == null)
			{
				AssemblyName asmName = asm.GetName(false);
				sVer = string.Format(OwnerChart.CurrentCulture, "Version {0}.{1}.{2}.{3}",
					asmName.Version.Major, asmName.Version.Minor, asmName.Version.Build, asmName.Version.Revision);
			}

			rc = m_rcControl;
			// Alpha follows the transparency, so 0.5 gives 127. The version text is right- and
			// bottom-aligned in the whole control rectangle.
			DrawText text = new DrawText(Color.FromArgb((int)(fTransparency*255), 0, 0, 0), StringAlignment.Far, StringAlignment.Far);
			text.DrawString(g, OwnerChart.Font, sVer, ref rc);
			text.Dispose();
		}
	}

	internal string GetLicenseStatus(Capabilities dwFlags, out string sRet)
	{
		sRet = null;

		// Returns a resource key, checked in priority order: Unlic, then Expired, then
		// LicenseInvalid, with any other flags giving LicError. The last two cases also return the
		// flags as hex in sRet.
		if((dwFlags & Capabilities.Unlic) != 0)
			return "NoData";

		if((dwFlags & Capabilities.Expired) != 0)
			return "LicExpired";

		if((dwFlags & Capabilities.LicenseInvalid) != 0)
		{
			sRet = string.Format(OwnerChart.CurrentCulture, "{0:X}", dwFlags);
			return "LicInvalid";
		}
		else
		{
			sRet = string.Format(OwnerChart.CurrentCulture, "{0:X}", dwFlags);
			return "LicError";
		}
	}

	internal Rectangle[] GetDrawRectangles()
	{
		// The 15 units match the extra bottom margin CalcMinMargins reserves when IntelliSense is
		// set.
		int n = (OwnerChart.IntelliSense != null) ? 15 : 0;

		return DrawHelpers.SplitChartRectangles(ref m_rcControl, ref m_rcChart, n);
	}

	void CalcMinMargins(IGraphicsEx gr)
	{
		bool bReleaseGraphics = false;
		// Printing always uses freshly created graphics, which are disposed at the end.
		if(gr == null || m_bPrint)
		{
			gr = DrawHelpers.CreateGraphics(OwnerChart);
			bReleaseGraphics = true;
		}

		// Used as four sides rather than a rectangle: X is left, Y top, Width right, Height
		// bottom.
		Rectangle fixed_margin = new Rectangle(0, 0, 0, 0);
		int n;

		// 3D
		bool b3D = (OwnerChart.galleryInfo.m_dwTypeProp & ChartType.Chart3D) != 0;
		if(b3D)
		{
			OwnerChart.frame3D.AdjustMargins(PendingSetProp, ref fixed_margin, gr);
			if(OwnerChart.Chart3D)
			{
				// The depth in printer units adds to left and bottom. Without View3D, about 0.7071
				// of it also adds to top and right, so depth 40 adds 28 there.
				n = XScrToPrn(OwnerChart.zLen);
				fixed_margin.X += n;
				fixed_margin.Height += n;
				if(!OwnerChart.View3D)
				{
					n = (int)(n*0.7071);
					fixed_margin.Y += n;
					fixed_margin.Width += n;
				}
			}
		}

		// Legend
		if(OwnerChart.legend != null)
			OwnerChart.legend.AdjustMargins(PendingSetProp, ref fixed_margin, gr);

		RECT min_margins = OwnerChart.styleChart.MinMargins;
		RECT arrows_margins;

		if(b3D)
		{
			arrows_margins = new RECT(50,30,30,30);
		}
		else
		{
			arrows_margins = new RECT(30,30,30,30);
		}

		// For each pending side, a non-zero user margin wins; otherwise a non-zero style margin
		// plus the fixed space; otherwise the default (50 on the left in 3D, else 30). The result
		// is never below the fixed space: style 10 with fixed 20 gives 30, and user 5 with fixed
		// 20 gives 20.
		if((PendingSetProp & SetPropFlag.Left) != 0)
		{
			n = OwnerChart.uiMargins.left;
			if(n == 0)
			{
				n = min_margins.left;
				if(n == 0)
					n = arrows_margins.left;
				else
					n += fixed_margin.X;
			}
			_minMargins.left = Math.Max(n, fixed_margin.X);
		}
		if((PendingSetProp & SetPropFlag.Top) != 0)
		{
			n = OwnerChart.uiMargins.top;
			if(n == 0)
			{
				n = min_margins.top;
				if(n == 0)
					n = arrows_margins.top;
				else
					n += fixed_margin.Y;
			}
			_minMargins.top = Math.Max(n, fixed_margin.Y);
		}
		if((PendingSetProp & SetPropFlag.Right) != 0)
		{
			n = OwnerChart.uiMargins.right;
			if(n == 0)
			{
				n = min_margins.right;
				if(n == 0)
					n = arrows_margins.right;
				else
					n += fixed_margin.Width;
			}
			_minMargins.right = Math.Max(n, fixed_margin.Width);
		}
		if((PendingSetProp & SetPropFlag.Bottom) != 0)
		{
			if(OwnerChart.IntelliSense != null)
				fixed_margin.Height += 15;

			n = OwnerChart.uiMargins.bottom;
			if(n == 0)
			{
				n = min_margins.bottom;
				if(n == 0)
					n = arrows_margins.bottom;
				else
					n += fixed_margin.Height;
			}
			_minMargins.bottom = Math.Max(n, fixed_margin.Height);
		}

		if(bReleaseGraphics)
			gr.Dispose();

		// Clearing here means GetMargins recomputes only after new sides become pending.
		PendingSetProp = 0;
	}

	internal bool IsChartType(ChartType flags)
	{
		return OwnerChart.galleryInfo.IsType(flags);
	}

	internal void NotifySetProp(SetPropFlag uUpdate)
	{
		OwnerChart.OnSetProp(uUpdate);
	}

	/// <summary>
	/// Chooses the direction in which series and points are walked. A visible probe point on the
	/// negative X axis (negative Y when horizontal) reverses the point order. With depth above 1,
	/// an invisible point at positive Z reverses the series order, and a single-depth side-by-side
	/// chart follows the point direction.
	/// </summary>
	void UpdateScan3D(SeriesPainter bp, int nStartCol, int nEndCol)
	{
		m_xyIncre = m_zIncre = 1;
		if(bp.m_b3DViewVal)
		{
			if(m_bHorizontal)
			{
				Point3D p;
				if(bp.m_px3D.IsVisible(0, -100, 0, out p))
					m_xyIncre = -1;
			}
			else
			{
				Point3D p;
				if(bp.m_px3D.IsVisible(-100, 0, 0, out p))
					m_xyIncre = -1;
			}

			if(m_nDepth > 1)
			{
				Point3D p;
				if(!bp.m_px3D.IsVisible(0, 0, 100, out p))
					m_zIncre = -1;
			}
			else
			{
				if(m_nDepth == 1 && m_nSideBySide > 1)
					m_zIncre = m_xyIncre;
			}
		}
		else
		{
			if(m_nDepth > 1)
				m_zIncre = -1;
		}

		if(m_zIncre < 0)
		{
			m_nFirstSer = nEndCol;
			m_nLastSer	= nStartCol;
		}
		else
		{
			m_nFirstSer = nStartCol;
			m_nLastSer	= nEndCol;
		}

		// Axis inversion flips the point direction after the series order is fixed; with 5 marks
		// and a reversed direction, points run from 4 down to 0.
		if(((ScaleFlag)OwnerChart.axisX.StyleFlags & ScaleFlag.Invert)!=0)
		{
			m_xyIncre = -m_xyIncre;
		}

		if(m_xyIncre < 0)
		{
			m_nFirstVal = m_nNumMark-1;
			m_nLastVal	= 0;
		}
		else
		{
			m_nFirstVal = 0;
			m_nLastVal	= m_nNumMark-1;
		}
	}

	/// <summary>
	/// Walks the mask once, copying plain characters and replacing %c codes; a digit after the code
	/// picks series digit-1 of the hit's gallery group. Without a mask, one comes from the gallery
	/// attributes for stacked types or from a localized default matched to the kind of data.
	/// </summary>
	public override string GetInfoString(PaintMarkBase pms, string mask, HitType hitType, int hitSeries, int hitPoint, GetInfoStringFlag flags, object tag)
	{
		StringBuilder st = new StringBuilder(128);
		int i;

		Axis axis = OwnerChart.GetAxis(pms, hitSeries);
		SeriesAttributes sa = OwnerChart.GetLocAttr(pms, hitSeries, MultiFlag.AnyOrMissing);
		Gallery gallery = sa.Gallery;
		GalleryProp gp = sa.GalleryProperties;
		int seriesPerGallery = sa.GetRequiredSeriesCount();
		ValueFormat vf = axis.SelectValueFormat(true);

		ChartData dg = OwnerChart.dataGrid;
		int intervals = dg.pointCount;

		bool bUseX			= dg.iniValues.HasData && (gp & GalleryProp.Real)!=0;
		bool bStacked3D = OwnerChart.IsStacked3D(pms, MultiFlag.AnyOrMissing);

		string sFormat = "N" + vf.decimals.ToString(OwnerChart.CurrentCulture);

		bool bUsingX = pms != null ? ((ushort)pms.m_flags & (ushort)CEFlags.UsingX) != 0 : m_bUseXData;
		if(mask == null)
		{
			if((gp & GalleryProp.Stacked) != 0)
			{
				GalleryAttrFlag gaf = (GalleryAttrFlag)hitType;
				if(bUsingX)
					gaf |= GalleryAttrFlag.UsingX;
				if(bUseX)
					gaf |= GalleryAttrFlag.UsingXVal;
				mask = (string)sa.GalleryType.GetAttr((int)sa.Gallery, GalleryAttribute.Mask, (int)gaf, null);
			}
			else
			{
				string s;
				if((gp & GalleryProp.Percents) != 0)
					s = "Mask.Percentage";
				else if(gallery == Gallery.OHLC || gallery == Gallery.Candlestick)
					s = "Mask.OHLC";
				else if(gallery == Gallery.HiLoClose)
					s = "Mask.HLC";
				else if(bUseX)
					s = "Mask.Ini";
				else if(bUsingX)
					s = "Mask.XY";
				else if(hitType == HitType.PointBeforeOrAfter)
					s = "Mask.Between";
				else
					s = "Mask.Default";
				mask = OwnerChart.ExternLocalizeString(s);
			}
		}

		double fValSum, fTotalSum;
		// 1e108 marks sums not yet computed, so each is fetched at most once per call.
		fValSum = fTotalSum = 1e108;

		int iTagIndex = 0;
		int iPointIndex = 0;
		int iValIndex = 0;
		int iStackIndex = 0;
		int iPointIndex2 = 0;
		int baseSer = -1;
		bool b;
		int upto = mask.Length;
		for(i=0; i<upto; i++)
		{
			b = false;
			if(mask[i] == '%')
			{
				i++;
				char cMask;
				if(i<upto)
					cMask = mask[i];
				else
					cMask = (char)0;
				int	seriesIdx = -1;

				if(i+1 < upto)
				{
					char cCheck = mask[i+1];
					if(char.IsDigit(cCheck))
					{
						// The group start is found once: stacked 3D walks back over adjacent
						// series of the same gallery; otherwise hitSeries is rounded down, so
						// series 5 with 4 per gallery gives 4.
						if(baseSer == -1)
						{
							if(bStacked3D)
							{
								if((baseSer=hitSeries) != 0)
								{
									for( ; baseSer>0 && OwnerChart.GetLocAttr(pms, baseSer-1, MultiFlag.AnyOrMissing).Gallery == gallery; baseSer--)
										;
								}
							}
							else
								baseSer = (hitSeries / seriesPerGallery) * seriesPerGallery;
						}

						seriesIdx = cCheck - '1';
						i++;
						// A digit naming a series beyond the group ends expansion, truncating the
						// result.
						if(seriesIdx >= seriesPerGallery)
							break;
					}
				}

				double d1, d2;
				object tagValue;
				switch(cMask)
				{
				case 's':
					if(OwnerChart._aSeriesText != null)
					{
						string sRet = OwnerChart._aSeriesText[(seriesIdx >= 0) ? baseSer+seriesIdx : hitSeries];
						if(sRet == null || sRet.Length==0)
							b = true;
						else
							st.Append(sRet);
					}
					else
						b = true;
					break;
				// Repeated %l codes step to later points and wrap: with hitPoint 3 and 4 points,
				// the second %l gives label 0. %k, %x, %i and digitless %v each keep their own
				// step counter.
				case 'l':
					if(OwnerChart.axisX.Labels != null)
					{
						string sRet = OwnerChart.axisX.Labels[(hitPoint+iPointIndex) % intervals];
						if(sRet == null || sRet.Length==0)
							b = true;
						else
							st.Append(sRet);
					}
					else
						b = true;
					iPointIndex++;
					break;
				case 'k':
					if(OwnerChart.axisX.KeyLabels != null)
					{
						string sRet = OwnerChart.axisX.KeyLabels[(hitPoint+iPointIndex2) % intervals];
						if(sRet == null || sRet.Length==0)
							b = true;
						else
							st.Append(sRet);
					}
					iPointIndex2++;
					break;
				case 'x':
					if(!bUsingX)
						break;
					st.Append(OwnerChart.axisX.SelectValueFormat(true).FormatNumber(((IDataArray)dg.xValues)[hitSeries, (hitPoint+iValIndex) % intervals]));
					iValIndex++;
					break;
				case 'i':
					if(!bUseX)
						break;
					st.Append(vf.FormatNumber(((IDataArray)dg.iniValues)[hitSeries, (hitPoint+iTagIndex) % intervals]));
					iTagIndex++;
					break;
				case 'v':
					if(seriesIdx >= 0)
					{
						st.Append(vf.FormatNumber(((IDataArray)dg.values)[baseSer+seriesIdx, hitPoint]));
						break;
					}

					st.Append(vf.FormatNumber(((IDataArray)dg.values)[hitSeries, (hitPoint+iStackIndex) % intervals]));
					iStackIndex++;
					break;
				// %p divides the value by the sum from MaxSeriesAbsSum and %P by
				// SumAbsoluteByPoint; %t and %T print those sums. A value of 25 over a sum of 200
				// prints 12.5 with the axis decimals, and a zero sum prints 0.
				case 'p':
				case 't':
					if(fValSum == 1e108)
						fValSum = dg.MaxSeriesAbsSum(hitSeries);
					if(cMask == 't')
						st.Append(vf.FormatNumber(fValSum));
					else
					{
						if(fValSum != 0)
							d1 = ((IDataArray)dg.values)[(seriesIdx >= 0) ? baseSer+seriesIdx : hitSeries, hitPoint] / fValSum * 100d;
						else
							d1 = 0;

						st.Append(d1.ToString(sFormat, OwnerChart.CurrentCulture));
					}
					break;
				case 'P':
				case 'T':
					if(fTotalSum == 1e108)
						fTotalSum = dg.SumAbsoluteByPoint(hitPoint);
					if(cMask == 'T')
						st.Append(vf.FormatNumber(fTotalSum));
					else
					{
						if(fTotalSum != 0)
							d2 = ((IDataArray)dg.values)[(seriesIdx >= 0) ? baseSer+seriesIdx : hitSeries, hitPoint] / fTotalSum * 100d;
						else
							d2 = 0;

						st.Append(d2.ToString(sFormat, OwnerChart.CurrentCulture));
					}
					break;
				case 'S':
					st.Append(hitSeries);
					break;
				case 'N':
					st.Append(hitPoint);
					break;
				case '%':
					st.Append('%');
					break;
				// The tag comes from the caller's argument, then the point's attributes, then the
				// attributes for all series at that point, then the series attributes.
				case 'L':
					tagValue = tag;
					if(tagValue == null)
					{
						if(OwnerChart.styleTags != null)
						{
							PointAttributes pa = OwnerChart.styleTags.GetAttribs(hitSeries, hitPoint);
							if(pa == null)
								pa = OwnerChart.styleTags.GetAttribs(-1, hitPoint);
							if(pa != null)
								tagValue = pa.Tag;
						}

						if(tagValue == null && OwnerChart.styleSeries != null)
						{
							SeriesAttributes sattr = OwnerChart.styleSeries.GetSeriesAttributes(hitSeries);
							if(sattr != null)
								tagValue = sattr.Tag;
						}
					}

					if(tagValue != null)
						st.Append(tagValue.ToString());

					break;
				}
			}
			else
				st.Append(mask[i]);
			// When a field was empty, the following newlines, spaces and hyphens are skipped so no
			// dangling separator remains; i-- undoes the loop's own increment.
			if(b)
			{
				for(i++; i<upto; i++)
				{
					char cChar1 = mask[i];
					if(cChar1 != '\n' && cChar1 != ' ' && cChar1 != '-')
						break;
				}
				i--;
			}
		}
		return st.ToString();
	}

	public override Color GetSeriesColor(int series)
	{
		return OwnerChart.styleGeneric.GetColor(series);
	}

	
	Font IDisplayInfo.Font
	{
		get
		{
			return OwnerChart.currentFont;
		}
	}

	void IDisplayInfo.Repaint()
	{
		NotifySetProp(SetPropFlag.Margin);
	}

	void IDisplayInfo.UpdateMargin(SetPropFlag what) {
	NotifySetProp(what | SetPropFlag.UpdateMask | SetPropFlag.Margin);
	}

	/// <summary>
	/// Left and top go out in min, right and bottom in arrows.
	/// </summary>
	void IDisplayInfo.GetMargins(ref Size min, ref Size arrows)
	{
		if(PendingSetProp != 0)
		{
			ApplyAxisBounds();
			CalcMinMargins(null);
		}

		min.Width = _minMargins.left;
		min.Height = _minMargins.top;
		arrows.Width = _minMargins.right;
		arrows.Height = _minMargins.bottom;
	}

	Color IDisplayInfo.GetElementColor(ElementColor type, Color c)
	{
		return GetElementColor(type, c);
	}

	public override Color GetElementColor(ElementColor elem, Color color)
	{
		// Monochrome charts draw every element black, ignoring the requested color.
		if(OwnerChart.IsType(ChartTypeEx.Monochrome))
		return Color.Black;

		return OwnerChart.styleGeneric.GetElementColor(elem, color);
	}

	public int XScrToPrn(int n)
	{
		// Scales only when printing with a known logical resolution: 40 units at 600 per inch on a
		// 96 DPI screen become 250.
		if(m_bPrint && m_nLogX != 0)
			return DrawHelpers.MultiplyDivide(n, m_nLogX, DpiX);
		return n;
	}

	public void SetScrollPosition(int nPos)
	{
		if(nPos == m_nScrollPos)
			return;

		// The stored position stays 0 for X-value charts, while the scroll bar always receives the
		// absolute value.
		m_nScrollPos = m_bUseXData ? 0 : nPos;
		if(nPos < 0)
			nPos = -nPos;

		if(OwnerChart.axisScrollBar != null && OwnerChart.axisScrollBar.visible)
			OwnerChart.axisScrollBar.ScrollPosition = nPos;

		if(OwnerChart.axisControl != null)
			OwnerChart.axisControl.Invalidate();
	}

	public override string GetPostBackURL(string sArgs)
	{
		return null;
	}
}
}
