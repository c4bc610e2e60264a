/*
 * Draws bubbles from series taken in pairs: an even series gives each bubble's position and the
 * odd series after it gives its size. Paint ignores odd series. For even ones it scales the
 * partner value against the partner axis range into a size, then draws a sphere or, when
 * ShowMarkers is on, a marker. ShowMarkers is persisted through Serialize and also turns on
 * MarkerSupport in GetProperties.
 */
using SysaVo.ChartFX.Base;
using System.ComponentModel;

namespace SysaVo.ChartFX.GalleryObj
{
	public sealed class Bubble : IGalleryType, IRequiresDisplayInfo, IPersistable
	{
		bool showMarkers;
		IDisplayInfo displayInfo;

		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo displayInfo)
		{
			this.displayInfo = displayInfo;
		}

		void IPersistable.Serialize(bool isWrite, IPersistBase bag)
		{
			bag.Serialize("ShowMarkers", ref showMarkers, false);
		}

		void IGalleryType.Reset()
		{
		}

		int IGalleryType.GetNumSeries(int nParam) { return 2; }

		GalleryProp IGalleryType.GetProperties(int nParam)
		{
			return
				GalleryProp.CanBeLine |
				GalleryProp.UsesPlottingAreaBackground |
				GalleryProp.BorderSupport | (
				showMarkers ? GalleryProp.MarkerSupport : 0);
		}

		object IGalleryType.GetAttr(int nParam, GalleryAttribute nAttr, int value, PaintMarkBase df)
		{
			return null;
		}

		void IGalleryType.Paint(int nSide, PaintMarkBase df, out int nIncX, out int nIncY)
		{
			// Odd series only carry sizes: they are not painted, are marked as clipped, and
			// m_nValues is reduced by m_nNumMark - 1.
			if ((df.m_nCurSer & 1) != 0)
			{
				df.m_nValues -= df.m_scaleInfo.m_nNumMark - 1;
				df.m_bPaint = false;
				df.m_nClipped = Outside.Clipping;
				nIncX = 1;
				nIncY = 0;
				return;
			}
			int p0 = df.m_p3DMarker.x, p1 = df.m_p3DMarker.y;
			int nSize;
			double d;
			IAxisBase axis = df.MultiAxis(df, df.m_nCurSer + 1);
			// An even series with no following series gets size 0.
			if (df.m_nCurSer + 1 < df.m_nSerie)
				d = df.m_data.NoHiddenValue(df.m_data.GetDataIndex(df.m_nCurSer + 1, df.m_nCurVal));
			else
				d = 0;
			double dMin, dMax;
			axis.GetMinMax(out dMin, out dMax, false);
			// Example: partner value 5, m_xyWidth 40 and axis range 0 to 10 give 5 * 20 / 10 = 10;
			// m_xyWidth / 2 is integer division.
			nSize = (int)(d * (df.m_xyWidth / 2) / (dMax - dMin));
			if (df.m_bPaint && df.m_nClipped == Outside.Inside)
			{
				Point3D pt;
				pt.x = p0; pt.y = p1; pt.z = df.m_p3DMarker.z + df.m_scaleInfo.m_zDist / 2;
				// The clip region is set only for this drawing and is then reset to m_regionFull.
				if (df.m_regionClip != null)
					df.m_gx.Clip = df.m_regionClip;
				if (showMarkers)
					df.DrawMarker(pt.x, pt.y, pt.z, nSize);
				else
					df.m_px3D.Sphere(df.m_gx, pt, nSize, df.m_brushFill, df.m_penBorder);
				if (df.m_regionClip != null)
					df.m_gx.Clip = df.m_regionFull;
			}
			nIncX = 0;
			nIncY = 1;
		}

		[DefaultValueAttribute(false)]
		public bool ShowMarkers
		{
			get
			{
				return showMarkers;
			}
			set
			{
				// Changing the value repaints at once if display info has been supplied.
				showMarkers = value;
				if (displayInfo != null)
					displayInfo.Repaint();
			}
		}
	}
}
