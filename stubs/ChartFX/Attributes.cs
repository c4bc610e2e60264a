// Stand-in for the missing core of SysaVo.ChartFX: the chart-wide attribute defaults behind
// 001's SeriesAttributes/PointAttributes, the chart's colour scheme and the collection base of
// TitleCollection and StripeCollection.
using System;
using System.Collections;
using System.Drawing;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>The attributes every series has until it sets its own (PointAttributes.Globals).</summary>
	public partial class ChartSeriesSet
	{
		internal ChartSeriesSet(Chart chart)
		{
			m_pChart = ChartReference = chart;
			m_nGallery = Gallery.Lines;
			m_Border.Width = 1;
			m_nMarkerShape = MarkerShape.Rect;
			m_nMarkerSize = 4;
			m_nVolume = 80;
			m_nScheme = Scheme.Solid;
		}

		/// <summary>The colour of a series (or of a point, with MultipleColors).</summary>
		internal Color ForeColor(int nSeries, int nPoint)
		{
			return ChartReference.styleGeneric.GetColor(ChartReference.MultipleColors && nPoint >= 0 ? nPoint : nSeries);
		}

		/// <summary>The cached state a change of an attribute makes stale: the flag of the same name.</summary>
		internal static MultiFlag GetDirtyFlag(AttributeCode code)
		{
			MultiFlag flag;
			return Enum.TryParse(code.ToString(), out flag) ? flag : MultiFlag.AnyOrMissing;
		}

		internal bool IsType(ChartType type)
		{
			return (m_dwTypeMask & type) != 0;
		}

		internal void SetTypeFlag(ChartType type, bool set)
		{
			if (set)
				m_dwTypeMask |= type;
			else
				m_dwTypeMask &= ~type;
		}

		/// <summary>A series' gallery is kept with the series; the chart draws it from there.</summary>
		internal void OnSeriesGalleryChanged(int nSeries, Gallery gallery, IGalleryType galleryType, bool all, bool notify)
		{
			ChartReference.GetSeries(nSeries).SetAttribute(AttributeCode.Gallery, gallery);
			if (notify)
				ChartReference.OnSetProp(SetPropFlag.Gallery);
		}
	}

	/// <summary>The chart's colours: series colours and the colours of its elements.</summary>
	public partial class ChartStyleInfo
	{
		private static readonly Color[] seriesColors = {
			Color.FromArgb(0, 128, 255), Color.FromArgb(255, 128, 0), Color.FromArgb(0, 192, 0), Color.FromArgb(192, 0, 192),
			Color.FromArgb(255, 0, 0), Color.FromArgb(0, 192, 192), Color.FromArgb(128, 128, 0), Color.FromArgb(128, 0, 255) };

		internal RECT MinMargins = new RECT(8, 8, 8, 8);

		internal Color GetColor(int series)
		{
			return seriesColors[Math.Abs(series) % seriesColors.Length];
		}

		internal Color GetSeriesColor(int series)
		{
			return GetColor(series);
		}

		/// <summary>color when one is set, else the element's own colour.</summary>
		internal Color GetElementColor(ElementColor element, Color color)
		{
			if (!color.IsEmpty)
				return color;
			switch (element)
			{
				case ElementColor.Axis:
				case ElementColor.Grid:
				case ElementColor.DocGridLines:
					return Color.Gray;
				case ElementColor.BackData:
				case ElementColor.BackData2:
				case ElementColor.Chart:
					return Color.White;
				case ElementColor.BackHdr:
				case ElementColor.ToolStripBack:
					return SystemColors.Control;
				default:
					return Color.Black;
			}
		}
	}

	/// <summary>A list of display items that are made on demand and share the chart's display.</summary>
	public abstract partial class DisplayBaseCollection : CollectionBase
	{
		internal IDisplayInfo displayInfo;

		internal void FillTo(int n)
		{
			while (Count <= n)
				AddItems(new IRequiresDisplayInfo[] { NewItem() });
		}

		internal void AddItems(Array items)
		{
			foreach (IRequiresDisplayInfo item in items)
			{
				if (displayInfo != null)
					item.SetDisplayInfo(displayInfo);
				List.Add(item);
			}
		}

		internal int IndexOf(object item)
		{
			return List.IndexOf(item);
		}
	}
}
