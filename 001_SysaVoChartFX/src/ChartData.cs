/*
 * Stores a chart's series-by-point numbers in three parallel flat arrays: Y values, X values and
 * initial values. It also tracks their dimensions, an optional circular real-time buffer and a
 * shared set of state flags. Callers bracket every edit with OpenData and CloseData. OpenData
 * sizes the chosen array, records buffer and loop state and notifies the chart. CloseData reads
 * those flags, clears the transient ones, advances the buffer head, scrolls the X axis and reports
 * the changed properties. GetDataIndex maps a series and point to a flat index, rotating through
 * bufferHead when a buffer is active. ApplyPending fills the arrays with sample data through the
 * same OpenData/CloseData path when no data exists or an update was queued.
 */
using System;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Extensions;

namespace SysaVo.ChartFX
{
	internal sealed class ChartData : IPersistable, IData
	{
		/// <summary>
		/// Sentinel for a hidden point. Comparisons are exact equality, and sums and scale ranges
		/// skip it or count it as zero.
		/// </summary>
		internal const double HiddenValue = 1E+108;

		internal const ChannelFlags ChannelMask = ChannelFlags.YMask;

		/// <summary>
		/// Shared state bits. OpenData and Resize set the change and loop bits, and CloseData reads
		/// them and then clears the transient ones.
		/// </summary>
		internal TextFlags dataFlags;

		internal int pointCount;

		internal int seriesCount;

		internal Chart OwnerChart;

		/// <summary>
		/// Growth step when points grow on demand. GetRequiredSize rounds up to a multiple of it,
		/// so index 23 with a step of 10 needs 30 points.
		/// </summary>
		internal int BlockSize;

		internal ChartDisplayInfo scaleInfo;

		internal IDataArrayEx values;

		internal IDataArrayEx iniValues;

		internal IDataArrayEx xValues;

		internal ChartDataObj valuesObj;

		internal ChartDataObj iniValuesObj;

		internal ChartDataObj xValuesObj;

		internal LabelList PointLabels;

		internal LabelList SeriesLabels;

		internal LabelList ValueLabels;

		internal LabelList ExtraLabels;

		/// <summary>
		/// Nonzero switches to circular buffer mode. Point indices then wrap modulo this size, and
		/// OpenData always allocates the point dimension at this size.
		/// </summary>
		internal int bufferSize;

		/// <summary>
		/// Physical slot holding logical point 0 in buffer mode. CloseData moves it by addedPoints
		/// once the buffer has wrapped.
		/// </summary>
		internal int bufferHead;

		/// <summary>
		/// Distance between consecutive series in the flat arrays, so a flat index is pointStride *
		/// series + point.
		/// </summary>
		internal int pointStride;

		internal int seriesStride;

		internal RealTimeStyle TimeStyle;

		/// <summary>
		/// Points added by the last looping OpenData call. CloseData uses it to move bufferHead and
		/// to scroll the X axis.
		/// </summary>
		internal int addedPoints;

		internal int dataOffset;

		internal int labelOffset;

		/// <summary>
		/// Point count before a looping or growing open. CloseData resizes to it after growth, and
		/// GetPointFromIndex adds it to forward-loop offsets.
		/// </summary>
		internal int maxPoint;

		/// <summary>
		/// Series and point counts requested by QueueUpdate. A zero later means the current counts
		/// or built-in defaults are used.
		/// </summary>
		internal int PendingSeries;

		internal int PendingPoints;

		private BorderEdges pendingEdges;

		internal RealTimeSettings RealTime;

		internal string TextData = null;

		/// <summary>
		/// scaleInfo copies chart.m_rDisplay, so the chart must have it set before constructing
		/// this. Each of the three empty arrays gets its own ChartDataObj wrapper.
		/// </summary>
		internal ChartData(Chart chart)
		{
			OwnerChart = chart;
			scaleInfo = chart.m_rDisplay;
			BlockSize = 10;
			values = new DataArray(this, isValues: true, null);
			valuesObj = new ChartDataObj(values);
			xValues = new DataArray(this, isValues: false, null);
			xValuesObj = new ChartDataObj(xValues);
			iniValues = new DataArray(this, isValues: true, null);
			iniValuesObj = new ChartDataObj(iniValues);
		}

		/// <summary>
		/// Data written in file version 11 or later is stored as array objects. Older data is
		/// stored as raw double arrays, which are rewrapped in new DataArray instances.
		/// </summary>
		void IPersistable.Serialize(bool b, IPersistBase d)
		{
			dataFlags = (TextFlags)(object)d.Serialize("Flags", (Enum)dataFlags, (Enum)(TextFlags)0);
			d.Serialize("Point", ref pointCount, 0);
			d.Serialize("Series", ref seriesCount, 0);
			if (d.FileVersion >= 11)
			{
				values = (IDataArrayEx)(object)d.Serialize("Data", (object)values, null, (ObjFlags)0);
				xValues = (IDataArrayEx)(object)d.Serialize("XData", (object)xValues, null, (ObjFlags)0);
				iniValues = (IDataArrayEx)(object)d.Serialize("IniData", (object)iniValues, null, (ObjFlags)0);
				// When b is false, the arrays returned by the serializer are bound back to this
				// instance and given fresh wrappers, so the wrappers and owner links match the new
				// objects.
				if (!b)
				{
					values.DataObj = this;
					valuesObj = new ChartDataObj(values);
					xValues.DataObj = this;
					xValuesObj = new ChartDataObj(xValues);
					iniValues.DataObj = this;
					iniValuesObj = new ChartDataObj(iniValues);
				}
			}
			else
			{
				double[] e = (double[])(object)d.Serialize("Data", null, null, (ObjFlags)32);
				values = new DataArray(this, isValues: true, e);
				valuesObj = new ChartDataObj(values);
				double[] f = (double[])(object)d.Serialize("XData", null, null, (ObjFlags)32);
				xValues = new DataArray(this, isValues: false, f);
				xValuesObj = new ChartDataObj(xValues);
				double[] array = (double[])(object)d.Serialize("IniData", null, null, (ObjFlags)32);
				iniValues = new DataArray(this, isValues: true, array);
				iniValuesObj = new ChartDataObj(iniValues);
			}
			d.Serialize("MaxValues", ref bufferSize, 0);
			d.Serialize("HeadValues", ref bufferHead, 0);
			d.Serialize("NumPoint", ref pointStride, 0);
			d.Serialize("NumSeries", ref seriesStride, 0);
			TimeStyle = (RealTimeStyle)(object)d.Serialize("RealTime", (Enum)TimeStyle, (Enum)(RealTimeStyle)0);
			d.Serialize("AddedPoints", ref addedPoints, 0);
			d.Serialize("DataOffset", ref dataOffset, 0);
			d.Serialize("LabelOffset", ref labelOffset, 0);
			d.Serialize("MaxPoint", ref maxPoint, 0);
		}

		/// <summary>
		/// Returns an empty instance for the same chart with HasData and KeepScale set. No values
		/// are copied.
		/// </summary>
		public ChartData Clone()
		{
			ChartData chartData = new ChartData(OwnerChart);
			chartData.dataFlags = TextFlags.HasData | TextFlags.KeepScale;
			return chartData;
		}

		public IDataArrayEx Values
		{
			get
			{
				return values;
			}
			set
			{
				// Assigning the field and the wrapper's arrayRef together keeps valuesObj pointing
				// at the current array. Only the Values setter marks data as present.
				valuesObj.arrayRef = (values = value);
				dataFlags |= (TextFlags.HasData | TextFlags.KeepScale);
			}
		}

		public IDataArrayEx XValues
		{
			get
			{
				return xValues;
			}
			set
			{
				xValuesObj.arrayRef = (xValues = value);
			}
		}

		public IDataArrayEx IniValues
		{
			get
			{
				return iniValues;
			}
			set
			{
				iniValuesObj.arrayRef = (iniValues = value);
			}
		}

		public int Series
		{
			get
			{
				return seriesCount;
			}
			set
			{
				seriesCount = value;
			}
		}

		public int Points
		{
			get
			{
				return pointCount;
			}
			set
			{
				// Setting Points also resets pointStride so flat indexing follows the new count.
				// Setting Series leaves seriesStride unchanged.
				pointStride = (pointCount = value);
			}
		}

		/// <summary>
		/// n1 is the series count and n2 the point count. A 0 keeps the current count unless
		/// AddData is set, n2 of -1 switches to growable points, and n1 of -1 throws. For example,
		/// with pointCount 3 and BlockSize 10, n2 = -1 allocates 10 points and sets GrowPoints.
		/// </summary>
		public void OpenData(ChannelFlags wChannel, int n1, int n2)
		{
			int num = 0;
			int num2 = 0;
			int num3 = 0;
			if ((wChannel & ChannelFlags.NoSeriesData) != 0)
			{
				dataFlags = (dataFlags | TextFlags.NoSeriesData);
			}
			ChannelFlags cOD = wChannel;
			bool flag = (wChannel & ChannelFlags.AddData) != 0;
			wChannel &= ChannelFlags.YMask;
			switch (n1)
			{
			case -1:
				throw new ArgumentOutOfRangeException("n1", "Series number cannot be undetermined");
			case 0:
				if (!flag)
				{
					num = seriesCount;
				}
				break;
			}
			switch (n2)
			{
			case -1:
				maxPoint = 0;
				num2 = Math.Max(BlockSize, pointCount);
				dataFlags = (dataFlags | TextFlags.GrowPoints);
				break;
			case 0:
				if (!flag)
				{
					num2 = pointCount;
				}
				break;
			}
			if (num == 0)
			{
				num = n1;
			}
			if (num2 == 0)
			{
				num2 = n2;
			}
			// With AddData, the array is cleared only when the size really changes. Reopening 2
			// series by 5 points onto 2 by 5 data keeps the contents.
			flag &= (num != seriesCount || num2 != pointCount);
			IDataArrayEx iDataArrayEx;
			switch (wChannel)
			{
			case ChannelFlags.Values:
				iDataArrayEx = values;
				break;
			case ChannelFlags.IniValues:
				iDataArrayEx = iniValues;
				break;
			case ChannelFlags.XValues:
				iDataArrayEx = xValues;
				break;
			// A channel other than the three arrays returns without touching flags or notifying
			// the chart.
			default:
				return;
			}
			if (flag)
			{
				iDataArrayEx.ClearData();
			}
			// The Y autoscale is reset only when neither KeepScale nor Cleared is set, so sample
			// data and explicit clears keep the current scale.
			if ((dataFlags & (TextFlags.KeepScale | TextFlags.Cleared)) == 0 && OwnerChart.AxisY.AutoScale)
			{
				OwnerChart.AxisY.ResetScale();
			}
			if (bufferSize != 0)
			{
				// An empty buffer takes its series count from n1 and restarts head and offsets. A
				// populated buffer keeps the existing series count.
				if (!iDataArrayEx.HasData)
				{
					num = n1;
					dataFlags = (dataFlags & ~TextFlags.BufferWrapped);
					bufferHead = 0;
					dataOffset = (labelOffset = 0);
				}
				else
				{
					num = seriesCount;
				}
				maxPoint = pointCount;
				// num3 is the number of valid points after this call, and looping adds to the
				// current ones. With buffer 100, pointCount 95 and 10 added, num3 is 105, so
				// BufferWrapped is set and pointCount is later capped at 100.
				num3 = num2;
				if ((cOD & (ChannelFlags.UnderLoop | ChannelFlags.OverLoop)) != 0)
				{
					addedPoints = num2;
					num3 += pointCount;
					dataFlags = (dataFlags | (((cOD & ChannelFlags.UnderLoop) == 0) ? TextFlags.LoopForward : TextFlags.LoopBackward));
				}
				if (num3 > bufferSize)
				{
					dataFlags = (dataFlags | TextFlags.BufferWrapped);
				}
				// The buffer array is always allocated at the full buffer size, whatever point
				// count was requested.
				num2 = bufferSize;
			}
			else if ((cOD & (ChannelFlags.UnderLoop | ChannelFlags.OverLoop)) != 0)
			{
				addedPoints = num2;
				num = seriesCount;
				maxPoint = pointCount;
				dataFlags = (dataFlags | TextFlags.LoopForward);
				num2 = pointCount + n2;
			}
			if ((cOD & ChannelFlags.NoChanges) == 0)
			{
				bool flag2 = (dataFlags & TextFlags.NoSeriesData) != 0;
				// Resize runs only for an empty array or when no buffer is set, so a filled buffer
				// keeps its shape.
				if ((!iDataArrayEx.HasData || bufferSize == 0) && (num != seriesCount || num2 != pointCount))
				{
					Resize(num, num2);
				}
				if (!iDataArrayEx.HasData)
				{
					// Resize only reorders arrays that already hold data, so an empty channel is
					// allocated here.
					iDataArrayEx.ReOrder(num, num2, flag2);
				}
				dataFlags = (dataFlags | TextFlags.HasData | TextFlags.KeepScale);
			}
			if (bufferSize != 0)
			{
				// In buffer mode pointCount becomes the number of valid points, capped at the
				// buffer size, and a change is flagged as PointsChanged.
				num3 = Math.Min(num3, bufferSize);
				if (num3 != pointCount)
				{
					pointCount = num3;
					dataFlags = (dataFlags | TextFlags.PointsChanged);
				}
			}
			OwnerChart.OnDataChanged(dataFlags);
		}

		/// <summary>
		/// Finishes an edit started by OpenData. It grows the arrays to maxPoint if GrowPoints was
		/// set and runs ConvertData. For Y values it also notifies the chart with the old flags and
		/// handles scrolling. It ends by telling the chart which properties to refresh.
		/// </summary>
		public void CloseData(ChannelFlags wChannel)
		{
			dataFlags &= ~TextFlags.NoSeriesData;
			if ((wChannel & ChannelFlags.NoChanges) != 0)
			{
				return;
			}
			bool updateAxis = (wChannel & ChannelFlags.NoAxisChange) == 0;
			bool adjustScale = (wChannel & ChannelFlags.AdjustScale) != 0;
			ChannelFlags cOD = wChannel;
			wChannel &= ChannelFlags.YMask;
			// The scale flags are copied before a bit is cleared, so the final check can still
			// commit axis flags.
			ScaleFlag dwFlags = scaleInfo.m_dwFlags;
			TextFlags oldFlags = dataFlags;
			dataFlags &= ~(TextFlags.GrowPoints | TextFlags.SeriesChanged | TextFlags.PointsChanged | TextFlags.LoopForward | TextFlags.LoopBackward);
			scaleInfo.m_dwFlags &= ~(ScaleFlag)16;
			// flag holds only when a buffer has wrapped. Size-change bits then do not force a
			// scale update, because the array shape is fixed.
			bool flag = bufferSize != 0 && (oldFlags & TextFlags.BufferWrapped) != 0;
			bool scaleChanged = (oldFlags & (TextFlags.SeriesChanged | TextFlags.PointsChanged)) != 0 && !flag;
			bool scroll;
			switch (wChannel)
			{
			case ChannelFlags.Values:
				if ((oldFlags & TextFlags.GrowPoints) != 0)
				{
					Resize(seriesCount, maxPoint);
				}
				OwnerChart.OnDataChanged(oldFlags);
				ConvertData(wChannel);
				scroll = true;
				break;
			case ChannelFlags.IniValues:
			case ChannelFlags.XValues:
				if ((oldFlags & TextFlags.GrowPoints) != 0)
				{
					Resize(seriesCount, maxPoint);
				}
				ConvertData(wChannel);
				scroll = false;
				break;
			default:
				return;
			}
			if (scroll)
			{
				int head = bufferHead;
				bool flag2 = (oldFlags & TextFlags.LoopBackward) != 0;
				bool flag3 = (oldFlags & TextFlags.LoopForward) != 0;
				// num4 keeps the head as it was before the advance below, which is where
				// InvalidateMarker redraws.
				int num4 = flag2 ? bufferHead : head;
				if (flag)
				{
					if (flag3)
					{
						// With buffer 100, head 95 and 10 points added going forward, the head
						// becomes 5. Going backward from head 5, it becomes (5 + 100 - 10) % 100 =
						// 95.
						bufferHead = (bufferHead + addedPoints) % bufferSize;
					}
					else if (flag2)
					{
						bufferHead = (bufferHead + bufferSize - addedPoints) % bufferSize;
					}
				}
				Axis sq = OwnerChart.AxisX;
				// Around-scrolling applies only when the X axis has a tick count or the buffer
				// wrapped. It then takes over axis updating from the normal refresh.
				if ((cOD & ChannelFlags.AroundScrolling) != 0 && (sq.MajorTickCount != 0 || flag))
				{
					updateAxis = false;
					if (!flag)
					{
						// With 50 points, 10 marks and a minor step of 2, the tick count becomes
						// 20.
						sq.MajorTickCount = (pointCount - scaleInfo.m_nNumMark) / (int)Math.Abs(sq.MinorStepSize);
						sq.UpdateScaleBounds();
					}
					// With TimeStyle bit 1 set, the area at the old head is redrawn instead of
					// scrolled. The width adds the marker size to the loop line's width, or to 1
					// if no loop line exists yet.
					if (((int)TimeStyle & 1) != 0)
					{
						int num5 = 0;
						if (((int)scaleInfo.m_dwTypeProp & 64) != 0)
						{
							num5 = OwnerChart.globalAttributes.m_nMarkerSize + ((OwnerChart.rv == null) ? 1 : OwnerChart.rv.Width);
						}
						OwnerChart.surface.InvalidateMarker(num4, scaleInfo.m_dwTypeProp, true, adjustScale, num5);
					}
					else if (flag)
					{
						if (flag3)
						{
							// Each wrapped scroll advances dataOffset by one. labelOffset follows
							// only when the scale is being adjusted.
							dataOffset++;
							OwnerChart.surface.ScrollBy(2, addedPoints, adjustScale, false);
						}
						else if (flag2)
						{
							dataOffset++;
							OwnerChart.surface.ScrollBy(2, -addedPoints, adjustScale, false);
						}
						if (adjustScale)
						{
							labelOffset = dataOffset;
						}
					}
					else if ((cOD & (ChannelFlags.AroundScrolling | ChannelFlags.ScrollToEnd)) == (ChannelFlags.AroundScrolling | ChannelFlags.ScrollToEnd))
					{
						// ScrollToEnd moves the first visible tick to the scroll size so the
						// newest points show, and re-enables the axis update.
						sq.FirstTickIndex = sq.ScrollSize;
						sq.UpdateScaleBounds();
						updateAxis = true;
					}
				}
			}
			if ((dwFlags & (ScaleFlag)16) != 0)
			{
				OwnerChart.Axes.CommitAxisFlags(true, true);
				updateAxis = (scaleChanged = true);
			}
			SetPropFlag setPropFlag = (SetPropFlag)64;
			if (updateAxis)
			{
				setPropFlag |= (SetPropFlag)32;
			}
			if (scaleChanged)
			{
				setPropFlag |= (SetPropFlag)15;
				if ((oldFlags & TextFlags.SeriesChanged) != 0)
				{
					setPropFlag |= (SetPropFlag)4224;
					OwnerChart.rz |= ElementFlags.ScaleChanged;
				}
				if ((oldFlags & TextFlags.PointsChanged) != 0)
				{
					setPropFlag |= (SetPropFlag)4352;
				}
			}
			OwnerChart.OnSetProp(setPropFlag);
		}

		/// <summary>
		/// Mask bits 1, 2 and 4 select the Y, X and initial arrays. Clearing Y also zeroes every
		/// dimension and the buffer, which ends real-time mode. Cleared is set in every case, and
		/// OpenData checks it before resetting the Y scale.
		/// </summary>
		public void ClearData(ClearDataFlag dwMask)
		{
			dataFlags |= TextFlags.Cleared;
			if ((dwMask & (ClearDataFlag)1) != 0)
			{
				values.ClearData();
				seriesCount = (pointCount = (pointStride = (bufferSize = 0)));
				bufferHead = (dataOffset = (labelOffset = 0));
				dataFlags &= ~(TextFlags.HasData | TextFlags.KeepScale | TextFlags.BufferWrapped);
			}
			if ((dwMask & (ClearDataFlag)2) != 0)
			{
				xValues.ClearData();
			}
			if ((dwMask & (ClearDataFlag)4) != 0)
			{
				iniValues.ClearData();
			}
		}

		/// <summary>
		/// With stride 100, buffer 100 and head 95, series 1 point 10 maps to 100 + (10 + 95) % 100
		/// = 105. When TimeStyle bit 1 is set, indices are not rotated by the head.
		/// </summary>
		public int GetDataIndex(int nSeries, int nValue)
		{
			return (bufferSize != 0 && ((int)TimeStyle & 1) == 0) ? (pointStride * nSeries + (nValue + bufferHead) % bufferSize) : (pointStride * nSeries + nValue);
		}

		/// <summary>
		/// Turns a loop offset into a point position. A backward loop counts from the buffer's end,
		/// so offset 0 in a buffer of 100 gives 99. A forward loop on an unwrapped buffer, or
		/// without a buffer, adds maxPoint, so offset 3 with maxPoint 95 gives 98.
		/// </summary>
		public int GetPointFromIndex(int nPointNow)
		{
			if (bufferSize != 0)
			{
				bool flag = (dataFlags & TextFlags.BufferWrapped) != 0;
				if ((dataFlags & TextFlags.LoopForward) != 0)
				{
					nPointNow = (flag ? nPointNow : (nPointNow + maxPoint));
				}
				else if ((dataFlags & TextFlags.LoopBackward) != 0)
				{
					if (flag)
					{
						nPointNow = bufferSize - nPointNow - 1;
					}
					else
					{
						nPointNow = bufferSize - nPointNow - 1;
						if (nPointNow < 0)
						{
							nPointNow += bufferSize;
						}
					}
				}
				return nPointNow;
			}
			if ((dataFlags & TextFlags.LoopForward) != 0)
			{
				nPointNow += maxPoint;
			}
			return nPointNow;
		}

		/// <summary>
		/// Same mapping as GetDataIndex, but it always rotates by the head when a buffer exists,
		/// whatever the TimeStyle.
		/// </summary>
		public int GetDataIndexFromOffset(int nSeries, int nValue)
		{
			return (bufferSize != 0) ? (pointStride * nSeries + (nValue + bufferHead) % bufferSize) : (pointStride * nSeries + nValue);
		}

		/// <summary>
		/// Adds the absolute values of all series at point b. Hidden values count as zero, and with
		/// no series the result is 0.
		/// </summary>
		public double SumAbsoluteByPoint(int b)
		{
			double num = 0.0;
			for (int i = 0; i < seriesCount; i++)
			{
				double num3 = NoHiddenValue(GetDataIndex(i, b));
				num += Math.Abs(num3);
			}
			return num;
		}

		/// <summary>
		/// b = -1 scans every series, and any other value scans only that series. Returns the
		/// largest per-series sum of absolute non-hidden values, so series sums of 3 and 7 give 7,
		/// and no series gives 0.
		/// </summary>
		public double MaxSeriesAbsSum(int b)
		{
			int num;
			int num2;
			if (b == -1)
			{
				num = 0;
				num2 = seriesCount - 1;
			}
			else
			{
				num = (num2 = b);
			}
			double num3 = 0.0;
			for (int i = num; i <= num2; i++)
			{
				double num4 = 0.0;
				for (int j = 0; j < pointCount; j++)
				{
					double value = values[GetDataIndex(i, j)];
					if (!IsHidden(value))
					{
						num4 += Math.Abs(value);
					}
				}
				num3 = Math.Max(num3, num4);
			}
			return num3;
		}

		public double NoHiddenValue(int nIndex)
		{
			return (values[nIndex] != 1E+108) ? values[nIndex] : 0.0;
		}

		/// <summary>
		/// A point also counts as hidden when the chart uses X data and its X value is the
		/// sentinel.
		/// </summary>
		public bool IsHiddenValue(int b)
		{
			return values[b] == HiddenValue || (scaleInfo.m_bUseXData && xValues.HasData && xValues[b] == HiddenValue);
		}

		/// <summary>
		/// Grows the arrays to fit a write at (nSeries, nPoints), and only when no buffer is set.
		/// With GrowPoints, pointCount 10 and a step of 10, writing point 10 resizes to 20 points.
		/// </summary>
		public void AdjustSize(int nSeries, int nPoints)
		{
			if (bufferSize == 0)
			{
				if (nSeries >= seriesCount || nPoints >= pointCount)
				{
					Resize(Math.Max(nSeries + 1, seriesCount), GetRequiredSize(nPoints));
				}
				if ((dataFlags & TextFlags.GrowPoints) != 0)
				{
					maxPoint = Math.Max(maxPoint, nPoints + 1);
				}
			}
		}

		public void FitNewValue(int nSeries, int nPoint, bool bYAxis, double dValue)
		{
			// Y values widen the series' own axis, and any other value widens the X axis.
			Axis axis = bYAxis ? OwnerChart.GetAxis(null, nSeries) : OwnerChart.AxisX;
			axis.ExpandScale(dValue);
		}

		public int RealTimeBufferSize
		{
			get
			{
				return bufferSize;
			}
			set
			{
				// Changing the size discards all three arrays and every dimension before the new
				// size takes effect.
				ClearData((ClearDataFlag)7);
				bufferSize = value;
				OwnerChart.OnSetProp((SysaVo.ChartFX.Base.SetPropFlag)1053664u);
			}
		}

		public void ApplyPending(BorderEdges b)
		{
			// Runs when there is no data and no explicit clear, or when QueueUpdate queued a
			// refresh. The pending counts and edges are then consumed and reset.
			if ((dataFlags & (TextFlags.HasData | TextFlags.Cleared)) == 0 || (dataFlags & TextFlags.UpdatePending) != 0)
			{
				dataFlags &= ~TextFlags.UpdatePending;
				GenerateRandomData(PendingSeries, PendingPoints, b | pendingEdges);
				if ((b & BorderEdges.ClearScale) != 0)
				{
					dataFlags &= ~TextFlags.KeepScale;
				}
				OwnerChart.m_rDisplay.ApplyAxisBounds();
				PendingSeries = (PendingPoints = 0);
				pendingEdges = (BorderEdges)0;
			}
		}

		public void Refresh(BorderEdges b)
		{
			// Zero counts keep the current sizes or the sample defaults.
			QueueUpdate(0, 0, b);
		}

		private bool ConvertData(ChannelFlags b)
		{
			bool result = false;

			// Only the chart's main data object is converted. The extension runs first, and then
			// the gallery type's own conversion supplies the result.
			if (this != OwnerChart.data)
			{
				result = false;
			}
			else
			{
				ChartSeriesSet ss = OwnerChart.globalAttributes;
				if (OwnerChart.extensionManager != null)
				{
					OwnerChart.extensionManager.InvokeExtensionMethod(ViewMode.Data, (IDataXMethod)0, new object[1] { b });
				}
				if (ss.m_pGalleryTypeEx != null)
				{
					result = ss.m_pGalleryTypeEx.ConvertData(ss.m_nGalleryIndex, b);
				}
			}
			return result;
		}

		internal static bool IsHidden(double b)
		{
			return b == 1E+108;
		}

		internal int GetRequiredSize(int b)
		{
			// Without GrowPoints the size just covers index b. With growth it rounds up to the
			// next block, so b = 23 with a block of 10 gives 30.
			return ((dataFlags & TextFlags.GrowPoints) == 0) ? Math.Max(b + 1, pointCount) : Math.Max(pointCount, (b / BlockSize + 1) * BlockSize);
		}

		/// <summary>
		/// The Y scale is set in one of three ways. Under that type property bit it runs from 0 to
		/// the largest series absolute sum. In stacked mode 2 it runs from 0 to 1 or 100, depending
		/// on the label format. Otherwise the scales are reset and widened to every visible,
		/// non-hidden value.
		/// </summary>
		internal void RecalcScaleRange()
		{
			if (!values.HasData)
			{
				return;
			}
			if (((int)scaleInfo.m_dwTypeProp & 0x200000) != 0)
			{
				Axis sp = OwnerChart.AxisY;
				sp.BaseMin = (sp.ScaleMin = 0.0);
				sp.BaseMax = (sp.ScaleMax = MaxSeriesAbsSum(-1));
				sp.ViewMin = sp.ScaleMin;
				sp.ViewMax = sp.ScaleMax;
				return;
			}
			if (OwnerChart.globalAttributes.m_nStacked == (Stacked)2)
			{
				Axis sp2 = OwnerChart.AxisY;
				sp2.BaseMin = (sp2.ScaleMin = 0.0);
				sp2.BaseMax = (sp2.ScaleMax = ((sp2.LabelsFormat.Format == (AxisFormat)4) ? 1 : 100));
				sp2.ViewMin = sp2.ScaleMin;
				sp2.ViewMax = sp2.ScaleMax;
				return;
			}
			OwnerChart.Axes.ResetAutoScales(xValues.HasData);
			Axis sq = OwnerChart.AxisX;
			for (int i = 0; i < pointCount; i++)
			{
				double minSum = 0.0;
				double maxSum = 0.0;
				for (int j = 0; j < seriesCount; j++)
				{
					if (!OwnerChart.GetSerieAttributes(j, (MultiFlag)4194304).Visible)
					{
						continue;
					}
					int dataIndex = GetDataIndex(j, i);
					Axis axis = OwnerChart.GetAxis(null, j);
					double num11 = values[dataIndex];
					if (IsHidden(num11))
					{
						continue;
					}
					// Stacked series add positives and negatives separately per point, so 3, -2
					// and 4 give a maximum of 7 and a minimum of -2. A non-stacked series replaces
					// both sums with its own value.
					if (OwnerChart.GetSerieAttributes(j, (MultiFlag)262144).Stacked)
					{
						if (num11 >= 0.0)
						{
							maxSum += num11;
						}
						else
						{
							minSum += num11;
						}
					}
					else
					{
						minSum = (maxSum = num11);
					}
					if (minSum < axis.ScaleMin)
					{
						axis.BaseMin = (axis.ScaleMin = minSum);
						axis.ViewMin = minSum;
					}
					if (maxSum > axis.ScaleMax)
					{
						axis.BaseMax = (axis.ScaleMax = maxSum);
						axis.ViewMax = maxSum;
					}
					if (xValues.HasData)
					{
						num11 = xValues[dataIndex];
						if (num11 < OwnerChart.AxisX.ScaleMin)
						{
							sq.BaseMin = (sq.ScaleMin = num11);
							sq.ViewMin = num11;
						}
						if (num11 > OwnerChart.AxisX.ScaleMax)
						{
							sq.BaseMax = (sq.ScaleMax = num11);
							sq.ViewMax = num11;
						}
					}
				}
			}
			OwnerChart.Axes.CommitAxisFlags(true, xValues.HasData);
		}

		/// <summary>
		/// The change bits are set before reordering so CloseData can report them. Only arrays that
		/// hold data are reordered, and both strides are reset to the new counts.
		/// </summary>
		internal void Resize(int b, int d)
		{
			bool flag = (dataFlags & TextFlags.NoSeriesData) != 0;
			if (b != seriesCount)
			{
				dataFlags |= TextFlags.SeriesChanged;
			}
			if (d != pointCount)
			{
				dataFlags |= TextFlags.PointsChanged;
			}
			if (values.HasData)
			{
				values.ReOrder(b, d, flag);
			}
			if (xValues.HasData)
			{
				xValues.ReOrder(b, d, flag);
			}
			if (iniValues.HasData)
			{
				iniValues.ReOrder(b, d, flag);
			}
			seriesStride = (seriesCount = b);
			pointStride = (pointCount = d);
		}

		/// <summary>
		/// Counts of zero or less leave earlier pending counts in place. Edges accumulate until
		/// ApplyPending consumes them.
		/// </summary>
		internal void QueueUpdate(int b, int d, BorderEdges e)
		{
			dataFlags |= TextFlags.UpdatePending;
			OwnerChart.OnSetProp((SetPropFlag)1053664);
			if (b > 0)
			{
				PendingSeries = b;
			}
			if (d > 0)
			{
				PendingPoints = d;
			}
			pendingEdges |= e;
		}

		private void GenerateRandomData(int b, int d, BorderEdges e)
		{
			// Non-empty TextData is loaded through a temporary TextProvider data source, and then
			// the previous source is restored. The listed file and permission exceptions fall
			// through to random data.
			if (TextData != null && TextData.Length > 0)
			{
				try
				{
					object dataSource = OwnerChart.DataSource;
					OwnerChart.DataSource = new TextProvider(TextData);
					OwnerChart.DataSource = dataSource;
					if (OwnerChart.globalAttributes.m_nStacked != 0 || OwnerChart.IsMulti(null, (MultiFlag)262144))
					{
						RecalcScaleRange();
					}
					return;
				}
				catch (System.IO.DirectoryNotFoundException)
				{
				}
				catch (System.IO.FileNotFoundException)
				{
				}
				catch (UnauthorizedAccessException)
				{
				}
				catch (System.Security.SecurityException)
				{
				}
			}
			if (b <= 0)
			{
				b = ((seriesCount <= 0) ? 2 : seriesCount);
			}
			if (d <= 0)
			{
				d = ((pointCount <= 0) ? 5 : pointCount);
			}
			// Chart bit 0x10000 seeds the generator with 0, giving the same sequence on every run.
			Random random = ((((int)OwnerChart.rj) & 0x10000) != 0) ? new Random(0) : new Random();
			double savedMin = OwnerChart.AxisY.Min;
			double savedMax = OwnerChart.AxisY.Max;
			double num = savedMin;
			double num2 = savedMax;
			bool keepScale;
			// The current Y bounds are kept unless that style bit is set or a bound is at a double
			// extreme. In those cases 0 to 100 is used and the scale is not restored afterwards.
			if (((int)OwnerChart.AxisY.StyleFlags & 0x1000) != 0 || num == double.MaxValue || num == double.MinValue || num2 == double.MaxValue || num2 == double.MinValue)
			{
				num2 = 100.0;
				num = 0.0;
				keepScale = false;
			}
			else
			{
				keepScale = true;
			}

			if (num2 < num)
			{
				double num3 = num2;
				num2 = num;
				num = num3;
			}
			// For a range of 0 to 100, values are kept within 10 to 90. The walk step num5 is 20
			// and its half, num6, is 10.
			double num4 = num2 - num;
			num2 -= num4 / 10.0;
			num += num4 / 10.0;
			double num5 = num4 / 5.0;
			double num6 = num5 / 2.0;
			RandomGroup[] array = null;
			double[] array2 = null;
			if (!OwnerChart.IsMulti(null, (MultiFlag)1048576))
			{
				ChartSeriesSet ss = OwnerChart.globalAttributes;
				IGalleryDesign galleryDesign = (IGalleryDesign)ss.m_pGalleryType.GetAttr(ss.m_nGalleryIndex, (GalleryAttribute)1, 0, null);
				if (galleryDesign != null)
				{
					int numSeries = ss.m_pGalleryType.GetNumSeries(ss.m_nGalleryIndex);
					num5 = galleryDesign.SetRange(num, num2);
					// Series are grouped by the design's series count, so 6 series at 2 per group
					// give 3 groups.
					int num7 = b / numSeries;
					array = new RandomGroup[num7];
					for (int i = 0; i < num7; i++)
					{
						array[i] = new RandomGroup();
						array[i].Design = galleryDesign;
						array[i].SeriesCount = numSeries;
						array[i].RandomRange = num5;
					}
					array2 = new double[numSeries];
				}
				else if ((e & BorderEdges.NoResults) != 0 && (dataFlags & TextFlags.HasData) != 0)
				{
					// With no design and NoResults set, existing data is left untouched.
					return;
				}
			}

			// KeepScale is forced so OpenData keeps the Y scale. Afterwards it is cleared again if
			// it was not set before.
			TextFlags oldFlags = dataFlags;
			if (keepScale)
			{
				dataFlags |= TextFlags.KeepScale;
			}
			OpenData(ChannelFlags.Values, b, d);
			IDataArrayEx dataArrayEx = values;
			if (array == null)
			{
				for (int num8 = 0; num8 < b; num8++)
				{
					// Each series starts at a random point in the full range and then walks by up
					// to half a step each way. It jumps a full step back when it leaves the band.
					double num13 = random.NextDouble() * num4 + num;
					for (int j = 0; j < d; j++)
					{
						num13 += random.NextDouble() * num5 - num6;
						if (num13 < num)
						{
							num13 += num5;
						}
						else if (num13 > num2)
						{
							num13 -= num5;
						}
						((IDataArray)dataArrayEx)[num8, j] = num13;
					}
				}
			}
			else
			{
				foreach (RandomGroup group in array)
				{
					group.RandomStart = random.NextDouble() * num4 + num;
					group.RandomHalfRange = group.RandomRange / 2.0;
				}
				for (int num15 = 0; num15 < d; num15++)
				{
					int num16 = 0;
					foreach (RandomGroup group2 in array)
					{
						double num11 = group2.RandomStart + random.NextDouble() * group2.RandomRange - group2.RandomHalfRange;
						if (num11 < num)
						{
							num11 += group2.RandomRange;
						}
						else if (num11 > num2)
						{
							num11 -= group2.RandomRange;
						}
						// The first slot seeds the design, which fills the rest of the group's
						// values before they are copied into consecutive series.
						array2[0] = num11;
						if (group2.Design != null)
						{
							group2.Design.GetRandomData(array2, random);
						}
						for (int l = 0; l < group2.SeriesCount; l++)
						{
							((IDataArray)dataArrayEx)[num16, num15] = array2[l];
							num16++;
						}
					}
				}
			}
			ChannelFlags cOD = ChannelFlags.Values;
			// Without AutoScaling, CloseData is told to leave the axes alone.
			if ((e & BorderEdges.AutoScaling) == 0)
			{
				cOD |= ChannelFlags.NoAxisChange;
			}
			CloseData(cOD);
			if (keepScale)
			{
				if ((oldFlags & TextFlags.KeepScale) == 0)
				{
					dataFlags &= ~TextFlags.KeepScale;
				}
				if ((e & BorderEdges.NoScaleReset) == 0)
				{
					// Restores the Y bounds saved before generation unless NoScaleReset was
					// passed.
					OwnerChart.AxisY.Min = savedMin;
					OwnerChart.AxisY.Max = savedMax;
				}
			}
			else if (OwnerChart.globalAttributes.m_nStacked != 0 || OwnerChart.IsMulti(null, (MultiFlag)262144))
			{
				RecalcScaleRange();
			}
		}

		/// <summary>
		/// Random walk state for one group of series that share a gallery design.
		/// </summary>
		private class RandomGroup
		{
			public double RandomStart;

			public double RandomRange;

			public double RandomHalfRange;

			public IGalleryDesign Design;

			public int SeriesCount;
		}
	}

	/// <summary>
	/// Public settings object that forwards to ChartData. Setting BufferSize clears all data, and
	/// setting Style asks the chart to refresh.
	/// </summary>
	public class RealTimeSettings
	{
		private ChartData owner;

		private Chart chart;

		internal RealTimeSettings(ChartData data)
		{
			owner = data;
			chart = owner.OwnerChart;
		}

		public int BufferSize
		{
			get
			{
				return owner.RealTimeBufferSize;
			}
			set
			{
				owner.RealTimeBufferSize = value;
			}
		}

		public RealTimeStyle Style
		{
			get
			{
				return owner.TimeStyle;
			}
			set
			{
				owner.TimeStyle = value;
				chart.OnSetProp((SysaVo.ChartFX.Base.SetPropFlag)32u);
			}
		}

		/// <summary>
		/// The loop line is created on first access and stored on the chart. CloseData reads its
		/// width when redrawing around the marker.
		/// </summary>
		public Line LoopPos
		{
			get
			{
				if (chart.rv == null)
				{
					chart.rv = new Line(chart.m_rDisplay, (ElementColor)6);
				}
				return chart.rv;
			}
		}
	}
}
