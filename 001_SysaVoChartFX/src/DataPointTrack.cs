/*
 * Represents one chart data point as a UI object that supplies info strings, colors, a context
 * menu and command handling, and lets the user drag the point to change its value. The constructor
 * gathers up to three per-point attribute sets. GetAttribute searches these sets in order before
 * falling back to chart-wide defaults, and SetAttribute writes back to the first set that already
 * holds the value. A drag runs BeginMouseTrack, then repeated MouseTracking, then EndMouseTrack.
 * The first records the cursor-to-value offset, the second converts the cursor to data values and
 * stores them unless a handler intercepts, and the last clears the bounds and tip.
 */
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;
using System;
using System.Drawing;
using System.Globalization;

namespace SysaVo.ChartFX
{
	internal sealed class DataPointTrack : IUIObjectTrack, IUIObject
	{
		private Chart chart;

		private ChartDisplayInfo displayInfo;

		private PointAttributes[] attributes;

		private double yOffset;

		private double xOffset;

		private Axis axisY;

		internal int seriesIndex;

		internal int pointIndex;

		internal HitType hitType;

		internal Rectangle bounds;

		internal GalleryProp galleryFlags;

		internal int galleryIndex;

		public DataPointTrack(Chart chart, int nSeries, int nPoint)
		{
			this.chart = chart;
			this.displayInfo = chart.m_rDisplay;
			this.seriesIndex = nSeries;
			this.pointIndex = nPoint;
			this.hitType = HitType.Point;
			// True only when chart.su is non-null and globalAttributes.HN() returns false; only
			// then is a set from su.HQ added for the series.
			bool flag = this.chart.su != null && !this.chart.globalAttributes.HN();
			if (this.chart.sv != null || flag)
			{
				int i = 0;
				// Four slots but at most three are filled; empty slots stay null and GetAttribute
				// skips them. Fill order sets priority: the series-and-point set, then the set BG
				// returns for series -1, then su.HQ.
				this.attributes = new PointAttributes[4];
				if (this.chart.sv != null)
				{
					this.attributes[i++] = this.chart.sv.BG(nSeries, nPoint);
					this.attributes[i++] = this.chart.sv.BG(-1, nPoint);
				}
				if (flag)
				{
					this.attributes[i++] = this.chart.su.HQ(nSeries);
				}
			}
		}

		/// <summary>
		/// Returns the first non-null value across the attribute sets. Otherwise URL and Postback
		/// come from global attributes, and Color comes from the display palette, indexed by point
		/// when HN() is true and by series when it is false. Other codes give null.
		/// </summary>
		private object GetAttribute(AttributeCode b)
		{
			if (this.attributes != null)
			{
				PointAttributes[] array = this.attributes;
				foreach (PointAttributes pointAttributes in array)
				{
					if (pointAttributes != null)
					{
						object attribute = pointAttributes.GetAttribute(b);
						if (attribute != null)
						{
							return attribute;
						}
					}
				}
			}
			switch (b)
			{
			case AttributeCode.URL:
				return this.chart.globalAttributes.m_sURL;
			case AttributeCode.Color:
				return this.displayInfo.GetSeriesColor((!this.chart.globalAttributes.HN()) ? this.seriesIndex : this.pointIndex);
			case AttributeCode.Postback:
				return this.chart.globalAttributes.m_bPostback;
			default:
				return null;
			}
		}

		/// <summary>
		/// Writes only into a set that already holds a value for this code, then notifies the chart
		/// and stops. Otherwise only Color is applied, to the point or the series per HN(); other
		/// codes are dropped.
		/// </summary>
		private void SetAttribute(AttributeCode b, object d)
		{
			if (this.attributes != null)
			{
				PointAttributes[] array = this.attributes;
				foreach (PointAttributes pointAttributes in array)
				{
					if (pointAttributes != null && pointAttributes.GetAttribute(b) != null)
					{
						pointAttributes.SetAttribute(b, d);
						this.chart.OnSetProp(SetPropFlag.PortleDimensionsPlot | SetPropFlag.PaintingData | SetPropFlag.MetadataEncode | SetPropFlag.Area3D | SetPropFlag.Appearance);
						return;
					}
				}
			}
			if (b == AttributeCode.Color)
			{
				if (this.chart.globalAttributes.HN())
				{
					this.chart.Point[this.pointIndex].Color = (Color)d;
				}
				else
				{
					this.chart.Series[this.seriesIndex].Color = (Color)d;
				}
			}
		}

		public string GetString(UIString nType)
		{
			SeriesPainter paintMark;
			switch (nType)
			{
			case UIString.DragDropInfo:
				paintMark = new SeriesPainter(this.chart, true, true);
				return this.displayInfo.GetInfoString(paintMark, this.chart.sc, this.hitType, this.seriesIndex, this.pointIndex, GetInfoStringFlag.None, null);
			case UIString.ObjectURL:
				return (string)this.GetAttribute(AttributeCode.URL);
			default:
				return null;
			}
		}

		public Color GetColor(UIColor nColor)
		{
			if (nColor == UIColor.DragDrop)
			{
				return (Color)this.GetAttribute(AttributeCode.Color);
			}
			return Color.Empty;
		}

		public int GetCommandMenu(object objControl, int x, int y)
		{
			ICommandBar commands = this.displayInfo.OwnerChart.Commands;
			// Command 30 is enabled only with the ChartWithMaps style; 36 is returned regardless
			// of the coordinates.
			commands.GetCommandFromPos(30).Enabled = this.chart.HasStyle(ChartStyle.ChartWithMaps);
			return 36;
		}

		public HitType HitType => this.hitType;

		void IUIObject.OnCommandEvent(object b, CommandsEventArgs d)
		{
			switch ((CommandID)d.nID)
			{
			case CommandID.Symbols:
				if (d.nNotify == 0)
				{
					this.chart.E9(this.seriesIndex, d.nID2);
				}
				break;
			case CommandID.ColorPalette28:
				this.chart.E9(this.seriesIndex, 29484 + d.nID2);
				break;
			case CommandID.Font:
			{
				Font font = (Font)this.GetAttribute(AttributeCode.Font);
				Font font2 = DrawHelpers.ShowFontDialog(font);
				// Reference comparison: the font is stored only when the dialog returns a
				// different Font object.
				if (!object.ReferenceEquals(font2, font))
				{
					this.SetAttribute(AttributeCode.Font, font2);
				}
				break;
			}
			case CommandID.ColorBlend:
			{
				Color color = (Color)this.GetAttribute(AttributeCode.Color);
				// Keeps the current alpha and takes the RGB from chart color table entry nID2.
				Color color2 = Color.FromArgb(color.A, this.chart.chartColors.alb[d.nID2]);
				this.SetAttribute(AttributeCode.Color, color2);
				break;
			}
			case CommandID.Properties:
				PropertyDialogs.lz(this.chart.surface, this.chart, this, this.chart.GetResourceSet("UI.PropertyFrame", typeof(PropertyFrame)), 1);
				break;
			default:
				// Unhandled commands set bContinue so processing can go on elsewhere.
				d.bContinue = true;
				break;
			}
		}

		bool IUIObject.MouseTrack(int x, int y)
		{
			// A drag starts only if the chart allows dragging, the gallery type is Draggable and
			// the cursor lies within bounds.
			if (this.chart.AllowDrag && (this.displayInfo.m_dwTypeProp & (GalleryProp)ChartStyle.Draggable) != 0)
			{
				return this.bounds.Contains(x, y);
			}
			return false;
		}

		UITrackDirection IUIObjectTrack.BeginMouseTrack(int x, int y)
		{
			// Horizontal charts swap screen axes, so x and y are exchanged before pixel
			// conversion; MouseTracking does the same.
			if (this.displayInfo.m_bHorizontal)
			{
				DrawHelpers.SwapInts(ref x, ref y);
			}
			double num = this.chart.AxisX.PixelToValue(x);
			// A missing AxisY attribute selects axis 0; the axis is kept for MouseTracking.
			this.axisY = this.chart.Axes[(short?)this.GetAttribute(AttributeCode.AxisY) ?? 0];
			double num2 = this.axisY.PixelToValue(y);
			// Offset is cursor value minus stored value. For example, a cursor at 12.5 over a
			// value of 10 gives 2.5, which MouseTracking subtracts so the point doesn't jump to
			// the cursor. Log axes (LogBase2 non-zero) use 0.
			this.yOffset = ((this.axisY.LogBase2 == 0.0) ? (num2 - ((IDataArray)this.chart.data.Values)[this.seriesIndex, this.pointIndex]) : 0.0);
			if (this.displayInfo.m_bUseXData)
			{
				this.xOffset = ((this.chart.AxisX.LogBase2 == 0.0) ? (num - ((IDataArray)this.chart.data.XValues)[this.seriesIndex, this.pointIndex]) : 0.0);
			}
			// Without X data only the value axis moves: vertical, or horizontal in a horizontal
			// chart.
			if (!this.displayInfo.m_bUseXData)
			{
				if (!this.displayInfo.m_bHorizontal)
				{
					return UITrackDirection.Vertical;
				}
				return UITrackDirection.Horizontal;
			}
			return UITrackDirection.Bidirectional;
		}

		void IUIObjectTrack.MouseTracking(int x, int y)
		{
			if (this.displayInfo.m_bHorizontal)
			{
				DrawHelpers.SwapInts(ref x, ref y);
			}
			double num = this.chart.AxisX.PixelToValue(x) - this.xOffset;
			double num2 = this.axisY.PixelToValue(y) - this.yOffset;
			bool flag = false;
			// Each new value goes to OnDataChangedByUser as a culture-formatted string; if a
			// handler sets isHandled, the data array is left unchanged.
			PointLabelEventArgs pointLabelEventArgs = new PointLabelEventArgs(num2.ToString(this.chart.Culture), this.seriesIndex, this.pointIndex, this.axisY);
			this.chart.OnDataChangedByUser(pointLabelEventArgs);
			if (!pointLabelEventArgs.isHandled)
			{
				((IDataArray)this.chart.data.Values)[this.seriesIndex, this.pointIndex] = num2;
				flag = true;
			}
			if (this.displayInfo.m_bUseXData)
			{
				pointLabelEventArgs = new PointLabelEventArgs(num.ToString(this.chart.Culture), this.seriesIndex, this.pointIndex, this.chart.AxisX);
				this.chart.OnDataChangedByUser(pointLabelEventArgs);
				if (!pointLabelEventArgs.isHandled)
				{
					((IDataArray)this.chart.data.XValues)[this.seriesIndex, this.pointIndex] = num;
					flag = true;
				}
			}
			// Nothing was written, so no tip update or repaint is needed.
			if (!flag)
			{
				return;
			}
			if (this.chart.ShowTips)
			{
				string text;
				if (this.displayInfo.m_bUseXData)
				{
					CultureInfo sh = this.chart.Culture;
					object[] args = new object[2]
					{
						this.chart.AxisX.SelectValueFormat(true).FormatNumber(num),
						this.axisY.SelectValueFormat(true).FormatNumber(num2)
					};
					// With X data the tip shows "x,y", each part formatted by its own axis.
					text = string.Format(sh, "{0},{1}", args);
				}
				else
				{
					text = this.axisY.SelectValueFormat(true).FormatNumber(num2);
				}
				this.chart.surface.yu.SetTipText(text);
			}
			if (this.displayInfo.m_bUseXData)
			{
				this.chart.surface.Invalidate();
				return;
			}
			// The third argument is true only when the flags include Broken and the point isn't at
			// m_nScrollPos. The last argument is galleryIndex only when the Head flag is set, else
			// 0.
			this.chart.surface.GJ(this.pointIndex, this.galleryFlags, (this.galleryFlags & GalleryProp.Broken) != 0 && this.pointIndex != this.displayInfo.m_nScrollPos, bDown: false, ((this.galleryFlags & GalleryProp.Head) != 0) ? this.galleryIndex : 0);
			if (this.chart.DataEditor)
			{
				this.chart.tj.Invalidate();
			}
		}

		void IUIObjectTrack.EndMouseTrack(int x, int y)
		{
			// An empty rectangle contains no point, so MouseTrack returns false until bounds is
			// set again.
			this.bounds = Rectangle.Empty;
			if (this.chart.ShowTips)
			{
				this.chart.surface.yu.SetTipText(string.Empty);
			}
		}
	}
}
