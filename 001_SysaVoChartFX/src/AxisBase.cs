/*
 * Holds the shared state and arithmetic behind a chart axis: the scale bounds, step sizes, label
 * lists, formats, line styles and title that the concrete axis classes build on. Data values widen
 * the auto-scaled bounds through ExpandScale, ApplyNiceScale rounds those bounds to tidy numbers,
 * and CalculateStep picks a label step from the pixel size available. RecalculateScale turns the
 * steps and scroll tick counts into the visible scroll range, which UpdatePixelFactor maps to
 * pixels for ValueToPixel and PixelToValue. Logarithmic axes keep linear bounds but do their
 * position arithmetic in log space through ToScaleValue and ToLinearValue. Property setters change
 * fields and then ask the attached ChartDisplayInfo to recompute or repaint through NotifySetProp,
 * usually adding the PendingUpdateFlags cached by UpdatePendingFlags.
 */
namespace SysaVo.ChartFX 
{
	using System;
	using System.Globalization;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing;
	using System.Diagnostics;
	using System.Drawing.Imaging;

	using SysaVo.ChartFX.Base;
	using SysaVo.ChartFX.Design;

	/// <summary>
	/// The base class of axis, <see cref="SysaVo.ChartFX.Axis"/> and <see cref="SysaVo.ChartFX.AxisX"/>.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public abstract partial class AxisBase : MarshalByRefObject, IAxisBase, IRequiresDisplayInfo, IDisposable, IPersistable, IUIObjPaint
	{
        internal int					Index;
		internal bool					IsYAxis;
        internal int                    AxisIndex;
        internal AxisStyle				StyleFlags;
        /// <summary>
        /// Scale bounds in data units. ScaleMin at double.MaxValue and ScaleMax at double.MinValue
        /// mean no bound yet, which ExpandScale, HasValidRange, MeasureValueLabel and the Min/Max
        /// setters test for; on an inverted axis ScaleMin can hold the larger value.
        /// </summary>
        internal double					ScaleMin;
        internal double					ScaleMax;
        // not serializable
        internal double					BaseMin;
        internal double					BaseMax;
        /// <summary>
        /// Major label step. A positive value is a fixed step that CalculateStep leaves alone;
        /// CalculateStep stores the step it computes as a negative number, so the sign tells a
        /// fixed step from a computed one.
        /// </summary>
        internal double					StepSize;
        /// <summary>
        /// Minor step; CalculateStep replaces zero or negative values with the negated major step,
        /// and UpdateTickCounts and UpdateScaleBounds use its absolute value as the size of one
        /// scroll tick.
        /// </summary>
        internal double					MinorStepSize;
        /// <summary>
        /// Pixels reserved per label; CalculateStep uses it to cap the range it divides, X axes
        /// start with 40 and Y axes with 0, and UpdateTickCounts overwrites it while a scroll range
        /// is in use.
        /// </summary>
        internal double					PixelsPerUnit;
        /// <summary>
        /// Number of minor-step ticks by which the visible scroll range is shorter than the full
        /// base range; zero means nothing is hidden, and HasScrollTrack only reports a track when
        /// it is nonzero.
        /// </summary>
        internal int					MajorTickCount;
		/// <summary>
		/// How many of those hidden ticks lie before the start of the view; UpdateScaleBounds adds
		/// this many steps to the start of the base range.
		/// </summary>
		internal int					FirstTickIndex;
		/// <summary>
		/// Zero for a linear axis; otherwise the logarithm base used by ToScaleValue and
		/// ToLinearValue, and a nonzero value makes CalculateStep store a step of -1.
		/// </summary>
		internal double					LogBase2;
        /// <summary>
        /// Divisor applied to values before they are formatted as labels, and to the range when
        /// CalculateStep counts whole units.
        /// </summary>
        internal double					ScaleUnit2;
        /// <summary>
        /// When not 1, CalculateStep snaps its step to a whole multiple or an integer fraction of
        /// this value.
        /// </summary>
        internal double					LabelScale;
        /// <summary>
        /// Passed to DrawHelpers.RotateSize when measuring the label character size; zero skips the
        /// rotation.
        /// </summary>
        internal short                  LabelAngle2;
        internal Line                   GridLine;
        internal Line                   MinorGridLine;
		internal TickMark				MajorTickMark;
		internal TickMark				MinorTickMark2;
        internal bool                   ShowGridlines;
        internal bool                   ShowMinorGridlines;
		internal int					FirstLabelIndex;
		internal System.Drawing.Color	LabelTextColor;
		internal Line					AxisLine;
		/// <summary>
		/// Near or Far; Far flips the label side in IsLabelPositionFlipped, and PositionTitle docks
		/// the title from it.
		/// </summary>
		internal AxisPosition			AxisSide;
		/// <summary>
		/// Extra gap added to the axis extent after conversion through Chart.XScrToPrn.
		/// </summary>
		internal int					LabelSeparation;
		internal System.Drawing.Color	AlternateFillColor;
		internal bool					HasXData;
		/// <summary>
		/// When set, CalculateStep takes its range from the scroll values and UpdateTickCounts
		/// derives tick counts from them.
		/// </summary>
		internal bool					UsesScrollRange;
		/// <summary>
		/// Cached by UpdatePendingFlags from orientation and label side, then ORed into
		/// NotifySetProp requests so a change recomputes the right axis data.
		/// </summary>
		internal SetPropFlag			PendingUpdateFlags;
		/// <summary>
		/// Visible range in scale units (log space on a log axis), produced by UpdateScaleBounds;
		/// ValueToPixel measures every value from ScrollMinValue.
		/// </summary>
		internal double					ScrollMinValue;
		internal double					ScrollMaxValue;
		/// <summary>
		/// Set alongside the scale bounds by ExpandScale and reordered together with them by
		/// OrderScaleBounds.
		/// </summary>
		internal double					ViewMin;
		internal double					ViewMax;
		/// <summary>
		/// Pixels per scale unit of the visible range, set by UpdatePixelFactor; it is negative
		/// when the scroll range runs downwards.
		/// </summary>
		internal double					PixelFactor;
		internal Title					AxisTitle;
		/// <summary>
		/// Set by SetDisplayInfo; most members below dereference it directly, so it has to be
		/// assigned before painting, measuring or using the property setters.
		/// </summary>
		internal ChartDisplayInfo		Chart;
		/// <summary>
		/// Axis labels; GetActiveLabels falls back to this list only when KeyLabels is missing or
		/// empty.
		/// </summary>
		internal LabelList				Labels;
		/// <summary>
		/// Format used for axis labels; DataFormat2 takes over for data values only when it is set,
		/// as chosen by SelectValueFormat.
		/// </summary>
		internal ValueFormat			LabelFormat;
		internal ValueFormat			DataFormat2;
		/// <summary>
		/// Null means the owning chart's font is used; Dispose releases it through
		/// DrawHelpers.ReleaseFont.
		/// </summary>
		internal Font					CustomFont;
		internal LabelList				KeyLabels;
		/// <summary>
		/// Null when there are no custom steps; Serialize turns an empty array back into null so
		/// null stays the single marker for none.
		/// </summary>
		internal double[]               CustomSteps2;
		/// <summary>
		/// Created on first use by DrawScrollTrack and reused afterwards.
		/// </summary>
		internal SliderTrack            Painter;
        internal int                    SeriesIndex;
        /// <summary>
        /// Together with the rk Label bit, enables the pixels-per-label caps in CalculateStep and
        /// UpdateTickCounts.
        /// </summary>
        internal bool                   IsPixelScaled;
        /// <summary>
        /// Rectangle reported through IUIObjPaint.GetPaintLocation together with the owning chart's
        /// surface.
        /// </summary>
        internal Rectangle              PaintLocation;

        // abstract methods
        protected abstract string GetAxisLabelX(string label);
        /// <summary>
        /// Lets the concrete axis rewrite a point label; DrawPointLabel draws nothing when this
        /// returns null.
        /// </summary>
        protected abstract string GetPointLabelX(string label, int series, int point);

        // constructor
        protected AxisBase() : this(true)
        {
        }

        /// <summary>
        /// bYData decides whether this is a Y axis; X axes get 40 pixels per label and zero label
        /// decimals, while both kinds start with scale units of 1, sentinel bounds, inside major
        /// and cross minor tick marks, a pixel factor of 1 and no series index.
        /// </summary>
        internal AxisBase(bool bYData)
        {
            this.IsYAxis = bYData;
            this.LabelFormat = new ValueFormat(this);
            this.DataFormat2 = null;
            if (!this.IsYAxis)
            {
                this.PixelsPerUnit = 40;
                this.LabelFormat.Decimals = 0;
            }
            ScaleUnit2 = LabelScale = 1;
            this.StyleFlags = AxisStyle.Default;
            // Sentinel start: min is the largest double and max the smallest, so with auto-scaling
            // on, the first value passed to ExpandScale becomes both bounds.
            this.BaseMin = this.ScaleMin = double.MaxValue;
            this.BaseMax = this.ScaleMax = double.MinValue;
            this.MajorTickMark = TickMark.Inside;
            this.MinorTickMark2 = TickMark.Cross;
            this.PixelFactor = 1.0;
			this.AxisSide = AxisPosition.Near;
            this.SeriesIndex = -1;
        }
        #region IPersistable Members

        /// <summary>
        /// Reads or writes the axis through d; each block runs only when d.FileMask includes its
        /// section. When b is false the loaded objects are re-linked afterwards: formats get this
        /// axis as owner, label lists get their usesXData flag, and the base bounds are copied from
        /// the scale bounds.
        /// </summary>
        void IPersistable.Serialize(System.Boolean b, IPersistBase d)
        {
            // ---- intialiaze things that may not exist in all files
            AxisStyle axisStyle = this.StyleFlags;
			// The previous flags are kept in axisStyle first, because a file without an
			// axis-values section must not change the HideAxis bit.
			StyleFlags = (AxisStyle) d.Serialize("Style", (Enum) StyleFlags, (Enum) AxisStyle.Default);
			FileMask lFlags = (FileMask) d.FileMask;
			if ((d.Flags & ObjFlags.Save) != ObjFlags.Nil)
			{
				// When saving, four single bits of StyleFlags also go through
				// DrawHelpers.SerializeFlag under their own names; the Visible entry is paired
				// with the HideAxis bit.
				uint itmp = (uint) StyleFlags;
				itmp = DrawHelpers.SerializeFlag(d, "AutoScale", itmp, (uint) AxisStyle.AutoScale, true, true);
				itmp = DrawHelpers.SerializeFlag(d, "Notify", itmp, (uint) AxisStyle.Notify, false, true);
				itmp = DrawHelpers.SerializeFlag(d, "Visible", itmp, (uint) AxisStyle.HideAxis, true, false);
				itmp = DrawHelpers.SerializeFlag(d, "ForceZero", itmp, (uint) AxisStyle.ForceZero, true, true);
				StyleFlags = (AxisStyle) itmp;
			}
			if ((lFlags & FileMask.AxisInfo) != FileMask.Nil)
			{
                this.LabelFormat = (ValueFormat) d.Serialize("LabelsFormat", this.LabelFormat, "ValueFormat", (ObjFlags) ObjFlags.Nil);
                this.DataFormat2 = (ValueFormat) d.Serialize("DataFormat", this.DataFormat2, "ValueFormat", (ObjFlags) ObjFlags.Nil);
                // The ValueFormat objects returned by d.Serialize are pointed back at this axis so
                // their changes reach it.
                if (!b)
                {
                    if (this.LabelFormat != null) this.LabelFormat.owner = this;
                    if (this.DataFormat2 != null) this.DataFormat2.owner = this;
                }
                d.Serialize("LogBase", ref this.LogBase2, (double) 0);
                d.Serialize("LabelAngle", ref this.LabelAngle2, (short) 0);
                this.GridLine = (Line) d.Serialize("Grid", (object) this.GridLine, "Line", ObjFlags.Nil);
                this.MinorGridLine = (Line) d.Serialize("MinorGrid", (object) this.MinorGridLine, "Line", ObjFlags.Nil);
				this.MajorTickMark = (TickMark) d.Serialize("TickMark", (Enum) this.MajorTickMark, (Enum) TickMark.Inside);
				this.MinorTickMark2 = (TickMark) d.Serialize("MinorTickMark", (Enum) this.MinorTickMark2, (Enum) TickMark.Cross);
                d.Serialize("Gridlines", ref this.ShowGridlines, false);
                d.Serialize("MinorGridlines", ref this.ShowMinorGridlines, false);
                d.Serialize("FirstLabel", ref this.FirstLabelIndex, (int) 0);
                this.AxisLine = (Line) d.Serialize("Line", (object) this.AxisLine, "Line", ObjFlags.Nil);
                this.AxisSide = (AxisPosition) d.Serialize("Position", (Enum) this.AxisSide, (Enum) AxisPosition.Near);
                d.Serialize("Separation", ref this.LabelSeparation, (int) 0);
			}

			if ((lFlags & FileMask.Labels) != FileMask.Nil)
			{
                this.Labels = (LabelList) d.Serialize("LabelList", this.Labels, "LabelList", ObjFlags.SaveValueRef);
                this.KeyLabels = (LabelList) d.Serialize("KeyList", this.KeyLabels, "LabelList", ObjFlags.SaveValueRef);
                // The label lists need to know whether this axis takes its labels from X data,
                // which UsesXDataLabels decides from IsYAxis and HasXData.
                if (!b)
                {
                    if (this.Labels != null) this.Labels.usesXData = this.UsesXDataLabels();
                    if (this.KeyLabels != null) this.KeyLabels.usesXData = this.UsesXDataLabels();
                }
			}

			if ((lFlags & FileMask.AxisColor) != FileMask.Nil)
			{
                this.CustomFont = (Font) d.SerializeAsFont("Font", this.CustomFont, ObjFlags.Nil);
                d.Serialize("TextColor", ref this.LabelTextColor, Color.Empty);
			}
            // Without X data the default for YAxis is true; with X data the current value serves
            // as its own default.
            bool bDefIsY = this.HasXData ? this.IsYAxis : true;
            d.Serialize("YAxis", ref this.IsYAxis, bDefIsY);
			if ((lFlags & FileMask.AxisValues) != FileMask.Nil)
			{
				// When b is set and auto-scaling is on, the bounds are given as their own
				// defaults; otherwise the sentinels are the defaults.
				if (b && (StyleFlags & AxisStyle.AutoScale) != 0)
				{
					d.Serialize("Min", ref this.ScaleMin, this.ScaleMin);
					d.Serialize("Max", ref this.ScaleMax, this.ScaleMax);
				}
				else
				{
					d.Serialize("Min", ref this.ScaleMin, double.MaxValue);
					d.Serialize("Max", ref this.ScaleMax, double.MinValue);
				}
                d.Serialize("ScrollMin", ref this.ScrollMinValue, this.ScrollMinValue);
                d.Serialize("ScrollMax", ref this.ScrollMaxValue, this.ScrollMaxValue);
                // After reading, the base bounds must match the scale bounds because the tick,
                // scroll and pixel arithmetic reads BaseMin/BaseMax.
                if (!b)
                {
                    this.BaseMin = this.ScaleMin;
                    this.BaseMax = this.ScaleMax;
                }
				// A negative (computed) step is passed as its own default, while a fixed positive
				// step or zero is compared against 0; the minor step is handled the same way.
				d.Serialize("Step", ref this.StepSize, this.StepSize >= 0 ? 0.0 : this.StepSize);
				d.Serialize("MinorStep", ref this.MinorStepSize, this.MinorStepSize >= 0 ? 0.0 : this.MinorStepSize);
				d.Serialize("ScaleUnit", ref this.ScaleUnit2, 1);
				d.Serialize("LabelValue", ref this.LabelScale, 1);
				// Same defaults as the constructor: 40 pixels per label for X axes, 0 for Y axes.
				double vDef = this.IsYAxis ? 0 : 40;
				d.Serialize("PixPerUnit", ref this.PixelsPerUnit, vDef);
				// Custom steps exist only from file version 7 on; an empty array is supplied
				// before a save with b false and no steps, and any empty result is turned back
				// into null.
				if (d.FileVersion >= 7)
				{
                    if (!b && this.CustomSteps2 == null && (d.Flags & ObjFlags.Save) != ObjFlags.Nil)
                        this.CustomSteps2 = new double[0];
					this.CustomSteps2 = (double[]) d.Serialize("CustomSteps", this.CustomSteps2, String.Empty, (ObjFlags) ObjFlags.Serialize4Bytes);
					if (this.CustomSteps2 != null && this.CustomSteps2.Length == 0)
						this.CustomSteps2 = null;
				}
			}
			else
			{
				// No axis-values section: with b false, HideAxis is put back to its value from
				// before Serialize ran.
				if (!b)
				{
                    this.StyleFlags &= ~AxisStyle.HideAxis;
					this.StyleFlags |= (axisStyle & AxisStyle.HideAxis);
				}
			}
			if ((lFlags & FileMask.AxisTitle) != FileMask.Nil)
			{
                this.AxisTitle = (Title) d.Serialize("Title", this.AxisTitle, "Title", ObjFlags.Nil);
			}
		}

		#endregion

		#region IDisposable Members

		/// <summary>
		/// Clearing the labels also notifies the chart when one is attached; the grid lines are
		/// dropped and the custom font released.
		/// </summary>
		void System.IDisposable.Dispose()
		{
            this.ClearLabels();

            GridLine = null;
            MinorGridLine = null;

			DrawHelpers.ReleaseFont(ref CustomFont, false);
		}

		#endregion

		#region IRequiresDisplayInfo Members
        /// <summary>
        /// Hands the display info down to the label lists, title and all three lines, then
        /// recalculates PendingUpdateFlags without asking the axes collection to refresh.
        /// </summary>
        void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo b)
        {
            this.Chart = (ChartDisplayInfo) b;
            DrawHelpers.SetDisplayInfoRecursive(Labels, this.Chart);
            DrawHelpers.SetDisplayInfoRecursive(KeyLabels, this.Chart);
            DrawHelpers.SetDisplayInfoRecursive(AxisTitle, this.Chart);
            DrawHelpers.SetDisplayInfoRecursive(GridLine, this.Chart);
            DrawHelpers.SetDisplayInfoRecursive(MinorGridLine, this.Chart);
            DrawHelpers.SetDisplayInfoRecursive(AxisLine, this.Chart);
            // All three lines draw with the Grid color slot.
            if (GridLine != null) GridLine.ColorSlot = ElementColor.Grid;
            if (MinorGridLine != null) MinorGridLine.ColorSlot = ElementColor.Grid;
            if (AxisLine != null) AxisLine.ColorSlot = ElementColor.Grid;
            UpdatePendingFlags(false);
        }

		#endregion

		#region IUIObjPaint Members
        /// <summary>
        /// Reports the owning chart's surface and PaintLocation; needs Chart to be set.
        /// </summary>
        void IUIObjPaint.GetPaintLocation(out object o, out Rectangle r)
        {
            o = this.Chart.OwnerChart.surface;
			r = PaintLocation;
		}
		#endregion
		#region IAxisBase Members

        /// <summary>
        /// Creates the grid line on first access so callers always get settings back, with the
        /// line's color copied in by GetLineInfo.
        /// </summary>
        LineInfo IAxisBase.GridInfo
        {
			get	
			{
                if (GridLine == null) GridLine = CreateLine();
				return GetLineInfo(GridLine); 
			}
		}

        LineInfo IAxisBase.LineInfo
        {
			get	
			{
                if (AxisLine == null) AxisLine = CreateLine();
				return GetLineInfo(this.AxisLine); 
			}
		}

        LineInfo IAxisBase.MinorGridInfo
        {
			get	
			{ 
                if (MinorGridLine == null) MinorGridLine = CreateLine();
				return GetLineInfo(MinorGridLine);
			}
		}


		/// <summary>
		/// Exposes StepSize as stored, so a computed step reads back as a negative number.
		/// </summary>
		double IAxisBase.StepBase 
		{	
			get	
			{ 
				return StepSize;
			} 
			set	
			{ 
				StepSize = value;
			} 
		}

		double IAxisBase.MinorStep 
		{	
			get	
			{ 
				return MinorStepSize;
			} 
			set	
			{ 
				MinorStepSize = value;
			} 
		}

		int IAxisBase.AxisPos
		{
			get	
			{ 
				return AxisIndex;
			} 
		}

		int IAxisBase.FirstLabel 
		{	
			get	
			{ 
				return FirstLabelIndex;
			} 

		}

		AxisStyle IAxisBase.Style 
		{	
			get	
			{ 
				return StyleFlags;
			} 
		}

		double IAxisBase.Factor
		{
			get
			{
				return PixelFactor;
			}
		}

		bool IAxisBase.YAxis
		{
			get
			{
				return IsYAxis;
			}
			set
			{
				IsYAxis = value;
			}
		}

		/// <summary>
		/// Changing the side changes which way labels flip, so the pending flags are recomputed and
		/// the axes collection asked to update its scale flags.
		/// </summary>
		AxisPosition IAxisBase.Position
		{
			get
			{
				return AxisSide;
			}
			set
			{
				AxisSide = value;
                UpdatePendingFlags(true);
			}
        }
        #endregion

        #region Non-Interface methods
        /// <summary>
        /// The new line is bound to the current Chart and the Grid color slot.
        /// </summary>
        internal Line CreateLine()
        {
            return new Line(this.Chart, ElementColor.Grid);
        }

        /// <summary>
        /// Takes the line's settings and sets their Color from ln.Color before returning them.
        /// </summary>
        internal LineInfo GetLineInfo(Line ln)
        {
            LineInfo li = ln.LineSettings;
            li.Color = ln.Color;
            return li;
        }
		#endregion


		void IAxisBase.CalculateStep(PaintMarkBase mark, int size)
        {
            this.CalculateStep(mark, size);
		}

		/// <summary>
		/// Computes an automatic step for an axis of size pixels and stores it negated in StepSize.
		/// It runs only on a visible axis that has data and no positive fixed step; the minor-step
		/// default at the end runs in every case.
		/// </summary>
		internal void CalculateStep(PaintMarkBase mark, int size)
		{
			if ( (StyleFlags & AxisStyle.HideAxis) == 0 && !(StepSize > 0) && BaseMin != double.MaxValue)
			{
				// Log axes and negative sizes skip the computation and get a step of -1.
				if ( LogBase2 != 0 || size < 0)
				{
					StepSize = -1;
				}
				else
				{
					int nDec = LabelFormat.decimals;
				
					AxisFormat fmt = LabelFormat.format;
					double dRange, dStep;
					// dDiv is 10 to the power of the label decimals, the resolution steps are
					// rounded to; 2 decimals give 100, so steps snap to multiples of 0.01.
					double dDiv = Math.Pow(10, nDec);

					if ( UsesScrollRange)
						dRange = Math.Abs(ScrollMaxValue - ScrollMinValue);
					else
						dRange = Math.Abs(BaseMax - BaseMin);
					bool bSetMaxLabels;
					bool bUseDiv = LabelFormat.IsNumericFormat;
					bool bScientific = fmt == AxisFormat.Scientific;
					bool bTime = fmt == AxisFormat.Time || fmt == AxisFormat.Datetime;
					// Percentage labels get two extra decimals of resolution, so 0 decimals give
					// dDiv 100.
					if (fmt == AxisFormat.Percentage)
					{
						nDec += 2;
						dDiv = Math.Pow(10, nDec);
					}
					// Non-numeric formats use dDiv 1 for Date and LongDate and 1000000 for the
					// others.
					if (!bUseDiv)
					{
						dDiv = fmt == AxisFormat.Date || fmt == AxisFormat.LongDate ? 1 : 1000000;
					}
					// Caps the range to divide at size over pixels-per-label, floored to dDiv
					// resolution; with size 400, 40 pixels per label and 0 decimals that gives 10,
					// so a range of 50 is treated as 10. When printing with m_nLogX set, the
					// pixels per label are rescaled by m_nLogX over the display DPI.
					if ( ( Chart.OwnerChart.rk & AllowChart.Label) != 0 || IsPixelScaled)
					{
						if ( PixelsPerUnit != 0 && LogBase2 == 0)
						{
							double dMaxLabels = PixelsPerUnit;
							if (Chart.m_bPrint && Chart.m_nLogX != 0)
								dMaxLabels = dMaxLabels * Chart.m_nLogX / ChartDisplayInfo.DpiX;
							double dSt = size / dMaxLabels;
							dSt = DrawHelpers.FloorEpsilon(dSt * dDiv) / dDiv;
							if ( dSt < dRange )
								dRange = dSt;
						}
					}

					int nSizeX;
					Size zChar;
					// Label character size after rotation decides how many labels fit along the
					// axis.
					GetLabelsAndCharSize(mark.m_gx, false, out zChar, out nSizeX);
					bool bHoriz = IsHorizontal();
					// With the Switch style the available size doubles, except for a horizontal
					// axis in 3D view.
					if ( (StyleFlags & AxisStyle.Switch) != 0 )
					{
						if (!mark.m_b3DViewVal || !bHoriz)
							size *= 2;
					}
					int iNumTicks;
					// In 3D the axis length is projected and the number of character widths and
					// heights that fit in the projected x and y extents are counted; the larger
					// count wins unless the axis is horizontal with ReverseRight, which uses only
					// the width count. In 2D it is size divided by the character width for
					// horizontal axes or height for vertical ones.
					if ( mark.m_b3DViewVal )
					{
						Point3D planoA = new Point3D();
						planoA.x = planoA.y = planoA.z = 0;
						Point ptOrig = mark.m_px3D.Proyect(ref planoA);
						if ( bHoriz )
							planoA.x = size;
						else
							planoA.y = size;
						Point ptMov = mark.m_px3D.Proyect(ref planoA);
						int nSqrX = Math.Abs(ptMov.X - ptOrig.X) / zChar.Width;
						if ( !bHoriz || (StyleFlags & AxisStyle.ReverseRight) == 0)
						{
							int nSqrY = Math.Abs(ptMov.Y - ptOrig.Y) / zChar.Height;
							iNumTicks = Math.Max(nSqrY, nSqrX);
						}
						else
							iNumTicks = nSqrX;
					}
					else
						iNumTicks = size / (bHoriz ? zChar.Width : zChar.Height) ;
				
					double nMin = iNumTicks;
					bSetMaxLabels = (StyleFlags & AxisStyle.NoCustomSteps) == 0 && !bScientific;
					// Unless NoCustomSteps or scientific format apply, the tick count is capped by
					// the whole units in the range; a range of 5 with 0 decimals and ScaleUnit2 1
					// allows at most 5 ticks even if 20 labels fit. Time formats skip this cap.
					if ( bSetMaxLabels && !bTime)
					{
						if (bUseDiv)
							nMin = DrawHelpers.FloorEpsilon(dRange * dDiv / ScaleUnit2);
						else
							nMin = DrawHelpers.FloorEpsilon(dRange / ScaleUnit2);
						iNumTicks = (int) Math.Min(iNumTicks, nMin);
					}
					// The tick count is treated as at least 1 so the division never uses zero.
					dStep = Math.Abs(dRange / Math.Max(iNumTicks, 1));
					// A zero step, or a case where label capping is off, is stored as computed
					// without rounding.
					if ( dStep == 0 || !bSetMaxLabels )
						StepSize = -dStep;
					else
					{
						double dAux;
						// Non-numeric formats skip the power-of-ten rounding; their steps above 30
						// are rounded up to a multiple of 30, so 47 becomes 60.
						if ( bUseDiv ) 
						{
							if ( !bScientific)
							{
								// Rounds the step up to a power of ten below the range; if that
								// wastes more than a tenth of the range, a ten times finer unit is
								// used. Range 47 over 9 ticks gives 5.22; rounding to 10 wastes
								// 4.78, more than 4.7, so the unit becomes 1 and the step 6.
								int nExp = (int) DrawHelpers.FloorEpsilon(Math.Log10(dRange));
								double dUnit = Math.Pow(10, nExp);
								dAux = DrawHelpers.CeilingEpsilon(dStep / dUnit) * dUnit;
								if ((dAux - dStep) > 0.1 * dRange)
								{
									dUnit = Math.Pow(10, nExp - 1);
									if ( dUnit > Math.Pow(10, -nDec))
										dAux = DrawHelpers.CeilingEpsilon(dStep / dUnit) * dUnit;
									else
										dAux = DrawHelpers.CeilingEpsilon(dStep * dDiv) / dDiv;
								}
								dStep = dAux;
							}
						}
						else if ( dStep > 30)
							dStep = DrawHelpers.CeilingEpsilon(dStep / 30) * 30;
						// With LabelScale 5 a step of 12 becomes 15 and a step of 2 becomes 5/3.
						// Otherwise, when there are no ticks or the unit cap did not set the
						// count, the step is rounded up to dDiv resolution.
						if ( LabelScale != 1)
						{
							if ( dStep > LabelScale ) 
								dStep = DrawHelpers.CeilingEpsilon(dStep / LabelScale) * LabelScale;
							else
								dStep = LabelScale / DrawHelpers.CeilingEpsilon(LabelScale / dStep);
						}
						else if( iNumTicks == 0 || nMin != iNumTicks)
							dStep = DrawHelpers.CeilingEpsilon(dStep * dDiv) / dDiv;
						StepSize = -dStep;
					}
				}
			}
			// A missing minor step follows the major step, stored negated like a computed value.
			if ( MinorStepSize <= 0 )
				MinorStepSize = -Math.Abs(StepSize);
		}

        /// <summary>
        /// Data values reach the scale through ExpandScale.
        /// </summary>
        void IAxisBase.FitNewValue(double value)
		{
            this.ExpandScale(value);
		}

        /// <summary>
        /// Swaps the scale, base and view pairs through DrawHelpers.SwapDoubles; ExpandScale calls
        /// it on inverted axes before treating ScaleMin as the upper end.
        /// </summary>
        internal void OrderScaleBounds()
        {
            DrawHelpers.SwapDoubles(ref ScaleMin, ref ScaleMax);

            DrawHelpers.SwapDoubles(ref BaseMin, ref BaseMax);
            DrawHelpers.SwapDoubles(ref ViewMin, ref ViewMax);
        }

        /// <summary>
        /// Widens the bounds to include value and sets ShowLabels on the chart flags whenever a
        /// bound moves. On a normal axis starting from the sentinels, values 3 then 8 leave min 3
        /// and max 8.
        /// </summary>
        internal void ExpandScale(double value)
        {
            // Fixed scales and hidden values are left alone.
            if ((this.StyleFlags & AxisStyle.AutoScale) == 0 || ChartData.IsHidden(value))
                return;

            if ( (StyleFlags & AxisStyle.Inverted) == 0)
            {
                if (value < ScaleMin)
                {
                    this.BaseMin = this.ScaleMin = value;
                    this.ViewMin = value;
                    Chart.m_dwFlags |= ScaleFlag.ShowLabels;
                }
                if (value > ScaleMax)
                {
                    this.BaseMax = this.ScaleMax = value;
                    this.ViewMax = value;
                    Chart.m_dwFlags |= ScaleFlag.ShowLabels;
                }
            }
            else
            {
                // On an inverted axis ScaleMin tracks the largest value and ScaleMax the smallest,
                // so the pair is reordered first when it is still ascending or holds the
                // sentinels.
                if (this.ScaleMin < this.ScaleMax || this.ScaleMin == double.MaxValue)
                    this.OrderScaleBounds();
                if (value < ScaleMax)
                {
                    this.BaseMax = this.ScaleMax = value;
                    this.ViewMax = value;
                    Chart.m_dwFlags |= ScaleFlag.ShowLabels;
                }
                if (value > ScaleMin)
                {
                    this.BaseMin = this.ScaleMin = value;
                    this.ViewMin = value;
                    Chart.m_dwFlags |= ScaleFlag.ShowLabels;
                }
            }
        }

        /// <summary>
        /// The data format is used only when asked for and set; in every other case the label
        /// format is returned.
        /// </summary>
        internal ValueFormat SelectValueFormat(bool bData)
        {
            if (!bData || this.DataFormat2 == null)
                return this.LabelFormat;
            return this.DataFormat2;
        }

        IValueFormat IAxisBase.GetValueFormat(bool bData)
        {
            return SelectValueFormat(bData);
        }

        ILabelList IAxisBase.GetILabelList(out int iCount)
        {
            return GetActiveLabels(out iCount);
        }

		#region IAxisBase Members


		void IAxisBase.GetMinMax(out double min, out double max, bool bScroll)
		{
            this.GetMinMaxRange(out min, out max, bScroll);
		}

        /// <summary>
        /// With bScroll false the scroll bounds come back in scale units as stored; with bScroll
        /// true they are converted to linear values and put in ascending order, so on a base-10 log
        /// axis scroll values 2 and 0 give 1 and 100.
        /// </summary>
        internal void GetMinMaxRange(out double min, out double max, bool bScroll)
        {
            if (!bScroll)
            {
                min = ScrollMinValue;
                max = ScrollMaxValue;
            }
            else
            {
                if (ScrollMinValue < ScrollMaxValue)
                {
                    min = ToLinearValue(ScrollMinValue);
                    max = ToLinearValue(ScrollMaxValue);
                }
                else
                {
                    min = ToLinearValue(ScrollMaxValue);
                    max = ToLinearValue(ScrollMinValue);
                }
            }
        }
		#endregion

		Font IAxisBase.MyFont
		{
			get	{ return ActiveFont;}
		}

        /// <summary>
        /// The axis font when one is set, otherwise the owning chart's font.
        /// </summary>
        internal Font ActiveFont
        {
            get
            {
                if (this.CustomFont != null) return this.CustomFont;
                return ((ChartDisplayInfo) this.Chart).OwnerChart.Font;
            }
        }

        string IAxisBase.GetAxisLabel( string label)
        {
            return GetAxisLabelX(label);
        }

        string IAxisBase.GetPointLabel(string buff, int series, int point)
        {
            return GetPointLabelX(buff, series, point);
        }

        void IAxisBase.ShowPointLabel(PaintMarkBase m, double dValue, ref Point pt, ref DrawText zText)
        {
            this.DrawPointLabel(m, dValue, ref pt, ref zText);
        }

        /// <summary>
        /// Draws the label for the current point at pt. The text comes from Chart.GetInfoString
        /// when OwnerChart.rw is set, otherwise from the data format applied to dValue /
        /// ScaleUnit2, and the concrete axis may rewrite it or suppress it by returning null.
        /// </summary>
        internal void DrawPointLabel(PaintMarkBase m, double dValue, ref Point pt, ref DrawText zText)
        {
            string stBuff;
            if (Chart.OwnerChart.rw != null)
                stBuff = Chart.GetInfoString(m, Chart.OwnerChart.rw, HitType.Axis, m.m_nCurSer, m.m_nCurVal, 0, null);
            else
                stBuff = this.SelectValueFormat(true).FormatNumber(dValue / ScaleUnit2);
            stBuff = this.GetPointLabelX(stBuff, m.m_nCurSer, m.m_nCurVal);
            if (stBuff != null)
            {
                // CurrentObject is cleared while the string is drawn and restored afterwards.
                object o = m.m_gx.CurrentObject;
                m.m_gx.CurrentObject = null;
                zText.DrawString(m.m_gx, m.m_fontLabels, stBuff, pt);
                m.m_gx.CurrentObject = o;
            }
        }

        /// <summary>
        /// Pixel offset from the start of the visible range, rounded to nearest by adding 0.5
        /// before truncating.
        /// </summary>
        private int ValueToOffset(double dValue)
		{
			return (int) ((ToScaleValue(dValue) - ScrollMinValue) * PixelFactor + 0.5);
		}

		/// <summary>
		///		This fucntion converts an axis value to the equiavalent screen pixel. 
		/// </summary>
		/// <param name="value">A number on this axis</param>
		public int ValueToPixel(double value)
		{
			// Offset from the scroll start in pixels, rounded by adding 0.5; with ScrollMinValue
			// 0, PixelFactor 4 and value 10 it is 40.5, truncated to 40.
			double r = (ToScaleValue(value) - this.ScrollMinValue) * this.PixelFactor + 0.5;
			// Clamped to about plus or minus 2^30 so the cast to int cannot overflow for values
			// far outside the view.
			if (r > 1.073741823E+9)
				r = 1.073741823E+9;
			else if (r <  - 1.073741824E+9)
				r = -1.073741824E+9;
			int x;
            // Y axes count from m_xyMin in direction m_iSig, X axes from m_xyXMin in direction
            // m_iXsig.
            if (this.IsYAxis)
            {
                x = this.Chart.m_xyMin + this.Chart.m_iSig * (int) r;
            }
            else
            {
                x = this.Chart.m_xyXMin + this.Chart.m_iXsig * (int) r;
            }
			return x;
		}

		/// <summary>
		/// Converts the screen pixel to the equvilaent axis value
		/// </summary>
		/// <param name="xyPixel">Screen coordinate</param>
		public double PixelToValue(int xyPixel)
		{
			// Inverse of ValueToPixel without the rounding: the pixel distance from the axis
			// origin is divided by the signed pixel factor, added to the scroll start, and
			// converted back from log space.
			double result;
            if (this.IsYAxis)
            {
                result = (double) (xyPixel - this.Chart.m_xyMin) / (this.PixelFactor * this.Chart.m_iSig) + this.ScrollMinValue;
            }
            else
            {
                result = (double) (xyPixel - this.Chart.m_xyXMin) / (this.PixelFactor * this.Chart.m_iXsig) + this.ScrollMinValue;
            }
			return ToLinearValue(result);
		}

		/// <summary>
		/// Resets the axis min/max values and steps and turns autoscaling on, so that the axis is sized 
		/// to the chart data at the next recalculation.
		/// </summary>
		public void ResetScale()
		{
            // Sentinel bounds plus zero steps make ExpandScale and CalculateStep rebuild
            // everything on the next recalculation.
            this.BaseMax = this.ScaleMax = double.MinValue;
            this.BaseMin = this.ScaleMin = double.MaxValue;
			this.StepSize = this.MinorStepSize = 0;
			this.StyleFlags |= AxisStyle.AutoScale;
		}
        
        /// <summary>
        /// Chooses among four update flags by whether the axis is horizontal and whether its labels
        /// are flipped; b also asks the axes collection to update its scale flags.
        /// </summary>
        internal void UpdatePendingFlags(bool b)
        {
            bool bStep = this.IsHorizontal();
            if (this.IsLabelPositionFlipped())
            {
                PendingUpdateFlags = bStep ? SetPropFlag.ContStepGen : SetPropFlag.ContValGen;
            }
            else
            {
                PendingUpdateFlags = bStep ? SetPropFlag.EqualsStepGen : SetPropFlag.EqualsValGen;
            }
			if (b) Chart.OwnerChart.Axes.UpdateScaleFlags();
        }
        /// <summary>
        /// Does nothing when b is false or no chart is attached.
        /// </summary>
        internal void RequestRedraw(bool b)
        {
            if (b && this.Chart != null)
            {
                this.Chart.NotifySetProp( (SetPropFlag) (PendingUpdateFlags | SetPropFlag.GetInfo | SetPropFlag.Repaint));
            }
        }

		/// <summary>
		///		Adjust the size of the axis' current range so that it fits exactly to all values of the given series in the current chart view. 
		/// </summary>
        public void AdjustScale()
        {
            // Auto-scaling must be on first, because ApplyNiceScale returns at once without it.
            this.StyleFlags |= AxisStyle.AutoScale;
            ApplyNiceScale();
            Chart.NotifySetProp(PendingUpdateFlags | SetPropFlag.GetInfo | SetPropFlag.RedrawChart);
        }

        /// <summary>
        /// Rounds the current bounds outward to tidy values and copies them into the base bounds.
        /// </summary>
        internal void ApplyNiceScale()
        {
            if ((StyleFlags & AxisStyle.AutoScale) == 0)
                return;
            // Date and later formats, and axes with no data yet, are left unchanged.
            if (LabelFormat.format >= AxisFormat.Date || this.ScaleMin == double.MaxValue)
                return;
            double sim, sim2;
            int expo;
            // Inverted bounds are swapped so the rounding works on an ascending pair, then swapped
            // back at the end.
            bool bInvMax = this.ScaleMin > this.ScaleMax;
            if (bInvMax )
            {
                DrawHelpers.SwapDoubles(ref this.ScaleMin, ref this.ScaleMax);
            }
            // ForceZero pins the minimum to 0 only when no value is negative; a minimum of -5 is
            // left alone.
            bool bForceZero = (StyleFlags & AxisStyle.ForceZero) != 0 && ScaleMin >= 0;
            if (bForceZero )
                ScaleMin = 0;
            // Log axes round to whole powers of the base: on base 10, bounds 3 and 470 become 1
            // and 1000.
            if (this.LogBase2 != 0)
            {
                if (!bForceZero)
                    this.ScaleMin = Math.Pow(this.LogBase2, DrawHelpers.FloorEpsilon(this.ToScaleValue(this.ScaleMin)));
                this.ScaleMax = Math.Pow(this.LogBase2, DrawHelpers.CeilingEpsilon(this.ToScaleValue(this.ScaleMax)));
            }
            else
            {
                // Bounds 12 and 87 give a span of 75 and a unit of 10; rounding 75 up to 80 stays
                // within 1.1 times the span, so the bounds become 10 and 90.
                sim = Math.Abs(ScaleMax - ScaleMin);
                if (sim != 0)
                {
                    expo = (int) DrawHelpers.FloorEpsilon(Math.Log10(sim));
                    sim2 = Math.Pow(10, expo);
                    // A coarse unit that would round the span up by more than 10 percent is
                    // replaced by a ten times finer one.
                    if (DrawHelpers.CeilingEpsilon(sim / sim2) * sim2 > 1.1 * sim)
                    {
                        sim2 = Math.Pow(10, expo - 1);
                    }
                    if (!bForceZero)
						ScaleMin = DrawHelpers.FloorEpsilon(ScaleMin / sim2) * sim2;
                    ScaleMax = DrawHelpers.CeilingEpsilon(ScaleMax / sim2) * sim2;
                }
            }
            if ( bInvMax )
            {
                DrawHelpers.SwapDoubles(ref ScaleMin, ref ScaleMax);
            }
            // The base bounds follow the rounded scale so the tick, scroll and pixel arithmetic
            // uses the rounded range.
            BaseMin = ScaleMin;
            BaseMax = ScaleMax;
        }

        internal void GetRange(out double dMin, out double dMax)
        {
            this.GetMinMaxRange(out dMin, out dMax, true);
        }

        /// <summary>
        /// True only with AxisLineAtZero and zero strictly inside the scroll range, in either
        /// direction; -5 to 10 and 10 to -5 both qualify, while 0 to 10 does not.
        /// </summary>
        internal bool CrossesZero()
        {
            if ((StyleFlags & AxisStyle.AxisLineAtZero) == 0)
                return false;
            // dir flips a descending range so one pair of tests covers both orders.
            int dir = ScrollMinValue > ScrollMaxValue ? -1 : 1;
            return (dir * ScrollMinValue < 0) && (dir * ScrollMaxValue> 0);
        }

        /// <summary>
        /// Space in pixels the axis needs across its length: label size plus the extras added by
        /// ComputeTotalExtent, after CR fills the layout info.
        /// </summary>
        internal int MeasureExtent(IGraphicsEx gx)
        {
            // Axes with no valid range, or when rl has the Size bit, take no space.
            if (!HasValidRange() || (Chart.OwnerChart.rl & AllowEdit.Size) != 0)
                return 0;
            Size szChar;
            int nSizeX;
            this.GetLabelsAndCharSize(gx, false, out szChar, out nSizeX);
            // A horizontal axis needs label height across it, a vertical one label width.
            bool bYAxis = IsHorizontal();
            int curSize = bYAxis ? szChar.Height : szChar.Width;
            LayoutInfo ax;
            Rectangle[] rcsAxis = Chart.GetDrawRectangles();
            CR(gx, Chart.IsChartType(ChartType.Pie), bYAxis, rcsAxis, out ax);
            return ComputeTotalExtent(curSize, ref ax, bYAxis);
        }

        /// <summary>
        /// Adds to the label size s the Switch doubling, the scroll track, the label separation,
        /// the layout margins and the title extent; char height 14 with Switch and a scroll track
        /// gives 36 before those last additions. HideText zeroes the label part first.
        /// </summary>
        internal int ComputeTotalExtent(int s, ref LayoutInfo ax, bool bYAxis)
        {
            if ((this.StyleFlags & AxisStyle.HideText) != 0)
            {
                s = 0;
            }
            if ((this.StyleFlags & AxisStyle.Switch) != 0)
            {
                s *= 2;
            }
            // The scroll track strip is 8 pixels thick, the same as the rectangle DrawScrollTrack
            // paints.
            if (this.HasScrollTrack())
            {
                s += 8;
            }
            s += Chart.XScrToPrn(LabelSeparation);
            s += ax.Margin + Math.Abs(ax.Left) + Math.Abs(ax.Right);
            if (bYAxis)
            {
                s += ax.Extent.Height;
            }
            else
            {
                s += ax.Extent.Width;
            }
            return s;
        }

        /// <summary>
        /// Picks the labels to show and returns their count in iCount.
        /// </summary>
        internal LabelList GetActiveLabels(out int iCount)
        {
            LabelList ll;
            // NoLabels suppresses both lists.
            if ( (StyleFlags & AxisStyle.NoLabels) != 0 )
                ll = null;
            else
            {
                ll = KeyLabels;
                int curCount;
                if ( ll != null  )
                    curCount = ll.Count;
                else 
                    curCount = 0;
                // Non-empty KeyLabels win; otherwise Labels are used unless the axis takes labels
                // from X data on a polar chart that is not a radar chart.
                bool b = UsesXDataLabels();
                if ( curCount == 0 &&
                    (( b && (!Chart.IsChartType(ChartType.Polar)	|| Chart.IsChartType(ChartType.Radar))) || !b))
                    ll = this.Labels;
            }
            // A missing list is replaced by LabelList.GetEmpty so callers get a list object back.
            if ( ll == null )
                ll = LabelList.GetEmpty();
            iCount = ll.Count;
            return ll;
        }

        /// <summary>
        /// Measures through CJ, then rotates the character size by the label angle.
        /// </summary>
        private LabelList GetLabelsAndCharSize(IGraphicsEx gx, bool bCheckAngle, out Size sizeChar, out int nSizeX)
        {
            LabelList ll = CJ(gx, bCheckAngle, out sizeChar, out nSizeX);

            if ((this.LabelAngle2) != 0)
                DrawHelpers.RotateSize(ref sizeChar, this.LabelAngle2);
            return ll;
        }


        // Measure a sample of the labels being show in the control

        internal Size MeasureValueLabel(IGraphicsEx gx, Font f, double dMin, double dMax, ValueFormat vf)
        {
            // A sentinel minimum falls back to the maximum; if both are sentinels the measured
            // size is zero.
            if (dMin == double.MaxValue || dMin == double.MinValue)
                dMin = dMax;
            if (dMin != double.MaxValue && dMin != double.MinValue)
            {
                string str = vf.FormatNumber(dMin / this.ScaleUnit2);
                return gx.MeasureString(str, f).ToSize();
            }
            return new Size(0, 0);
        }

        /// <summary>
        /// Estimates the largest label size. Numeric formats measure the labels for both bound
        /// pairs and keep the wider and taller values.
        /// </summary>
        internal Size MeasureMaxLabel(IGraphicsEx gx, Font f, bool bY)
        {
            Size sMax;
            ValueFormat vf = this.SelectValueFormat(bY);
            // Formats from Date on are measured with sample dates instead of the bounds.
            if (vf.format < AxisFormat.Date)
            {
                double m = BaseMax;
                double m1 = ScaleMax;
                sMax = this.MeasureValueLabel(gx, f, m, m1, vf);
                m = BaseMin;
                m1 = ScaleMin;

                Size sMin1 = this.MeasureValueLabel(gx, f, m, m1, vf);

                return new Size(Math.Max(sMin1.Width, sMax.Width), Math.Max(sMin1.Height, sMax.Height));
            }
            // Date formats start from a fixed reference date, then probe nearby days and all
            // months for the widest text.
            DateTime now = new DateTime(1970, 12, 21);

            DateTime maxWidth = now;
            bool monthFound = false;
            sMax = this.MeasureValueLabel(gx, f, now.ToOADate(), 0, vf);
            // The en-US rendering of the reference date with the custom format string decides
            // which probes run.
            CultureInfo usFormat = new CultureInfo("en-US");
            string format = now.ToString(vf.customFormatString, usFormat);
            int i;
            // With an 'M' in that rendering, the next six days are measured and the widest one is
            // remembered.
            if (format.IndexOf('M') != -1)
            {
                monthFound = true;

                for (i = 0; i < 6; i++)
                {
                    now = now.AddDays(1);
                    Size s = this.MeasureValueLabel(gx, f, now.ToOADate(), 0, vf);
                    if (s.Width > sMax.Width)
                    {
                        maxWidth = now;
                    }
                    sMax = new Size(Math.Max(s.Width, sMax.Width), Math.Max(s.Height, sMax.Height));
                }
            }
            // With a 'D' in that rendering, every month is tried on the day of the widest date and
            // the widest month is remembered.
            if (format.IndexOf('D') != -1)
            {
                DateTime maxMonth = maxWidth;

                for (i = 1; i <= 12; i++)
                {
                    now = new DateTime(maxWidth.Year, i, maxWidth.Day);
                    Size s = this.MeasureValueLabel(gx, f, now.ToOADate(), 0, vf);
                    if (s.Width > sMax.Width)
                    {
                        maxMonth = now;
                    }
                    sMax = new Size(Math.Max(s.Width, sMax.Width), Math.Max(s.Height, sMax.Height));
                }
                // With both letters, a date in the widest month falling on the same weekday as the
                // widest day is also measured.
                if (monthFound)
                {
                    now = new DateTime(1970, maxMonth.Month, 12);

                    for (i = 0; i < 7; i++)
                    {
                        if (now.DayOfWeek == maxWidth.DayOfWeek)
                        {
                            break;
                        }
                        now = now.AddDays(1);
                    }
                    Size s = this.MeasureValueLabel(gx, f, now.ToOADate(), 0, vf);
                    sMax = new Size(Math.Max(s.Width, sMax.Width), Math.Max(s.Height, sMax.Height));
                }
            }
            return sMax;
        }

        /// <summary>
        /// False without a chart; true for a Y axis on a horizontal chart or an X axis on a
        /// vertical one.
        /// </summary>
        internal bool IsHorizontal()
        {
            if (this.Chart == null) return false;
            return (this.Chart.m_bHorizontal && this.IsYAxis) || (!this.Chart.m_bHorizontal && !this.IsYAxis);
        }

        /// <summary>
        /// True when labels come from X data while the chart's m_bUseXData is off.
        /// </summary>
        internal bool IsCategoryOnly(SeriesPainter bo)
        {
            return UsesXDataLabels() && !Chart.m_bUseXData;
        }

        /// <summary>
        /// Inverse of ToScaleValue: on base 10, 2 becomes 100; base e uses Math.Exp.
        /// </summary>
        internal double ToLinearValue(double d)
        {
            if (LogBase2 != 0)
            {
                if (LogBase2 == Math.E)
                    return Math.Exp(d);
                return Math.Pow(LogBase2, d);
            }
            return d;
        }

        /// <summary>
        /// Maps a linear value into the space where positions are linear: log of the value on a log
        /// axis, the value itself otherwise.
        /// </summary>
        internal double ToScaleValue(double d)
        {
            if (LogBase2 != 0)
            {
                // A zero or negative value on a log axis maps to minus the label decimals; with 2
                // decimals it lands at -2, the position of 0.01 on base 10.
                if (d <= 0)
                    return -LabelFormat.decimals;

                double m = LogBase2;
                if (m == 10)
                    return Math.Log10(d);
                if (m == Math.E)
                    return Math.Log(d);

                m = Math.Log(LogBase2);
                return Math.Log(d) / m;
            }
            return d;
        }

        /// <summary>
        /// A visible axis whose base bounds are both past their sentinels.
        /// </summary>
        internal bool HasValidRange()
        {
            return (this.StyleFlags & AxisStyle.HideAxis) == 0 && BaseMin != double.MaxValue && BaseMax != double.MinValue;
        }

        /// <summary>
        /// Reversal is judged from the base bounds; no data counts as not reversed, and a minimum
        /// at double.MinValue counts as reversed.
        /// </summary>
        internal bool IsReversed()
        {
            if (this.BaseMin == double.MaxValue) return false;
            if (BaseMin == double.MinValue) return true;
            return BaseMin > BaseMax;
        }

        /// <summary>
        /// Recomputes how many minor-step ticks of the full range lie outside the view for an axis
        /// of gSize pixels.
        /// </summary>
        private void UpdateTickCounts(int gSize)
        {
            int old;
            // A zero size clears both counts.
            if (gSize == 0)
            {
                MajorTickCount = FirstTickIndex = 0;
                return;
            }
            double dSize;
            // A zero minor step leaves the counts unchanged.
            if ((dSize = Math.Abs(MinorStepSize)) == 0)
                return;
            old = MajorTickCount;
            // With a scroll range in use: base 0 to 100, scroll 20 to 50 and step 10 give 2 ticks
            // before the view and 7 in all, and gSize 308 gives (308 - 8) / 30 = 10 pixels per
            // unit.
            if (UsesScrollRange)
            {
                FirstTickIndex = (int) DrawHelpers.FloorEpsilon(Math.Abs((ScrollMinValue - ToScaleValue(BaseMin)) / dSize));
                MajorTickCount = FirstTickIndex + (int) DrawHelpers.CeilingEpsilon(Math.Abs(ToScaleValue(BaseMax) - ScrollMaxValue) / dSize);
                PixelsPerUnit = (gSize - 8) / Math.Abs(ScrollMaxValue - ScrollMinValue);
            }
            else 
            {
                // Otherwise ticks are hidden only on polar charts under pixel-per-label scaling;
                // everything else shows the full range.
                int totalSize = 0;
                if ( (Chart.OwnerChart.rk & AllowChart.Label) != 0 || IsPixelScaled)
                {
                    if ( PixelsPerUnit != 0 && (Chart.m_dwTypeProp & (GalleryProp)ChartType.Polar) != 0 )
                    {
                        double m = Math.Abs(ToScaleValue(BaseMax) - ToScaleValue(BaseMin));
                        if (dSize != 0)
                        {
                            double dMaxLabels = Chart.m_bPrint && Chart.m_nLogX != 0? 
                                    PixelsPerUnit * Chart.m_nLogX / ChartDisplayInfo.DpiX : PixelsPerUnit;
                            // Range minus the units that fit, in steps: range 100, gSize 400 and
                            // 40 pixels per unit leave 90 units, 9 ticks; a negative result is
                            // raised to 0.
                            totalSize = (int) DrawHelpers.CeilingEpsilon(((m - (double) gSize / dMaxLabels)) / dSize);
                            totalSize = Math.Max(totalSize, 0);
                        }
                    }
                }
                MajorTickCount = totalSize;
                // The first hidden tick cannot lie past the hidden total.
                FirstTickIndex = Math.Min(FirstTickIndex, totalSize);
            }
            // The chart is notified only when scrolling appears or disappears, not on every count
            // change.
            if ((MajorTickCount != 0 && old == 0) || (MajorTickCount == 0 && old != 0))
            {
                Chart.NotifySetProp(PendingUpdateFlags);
            }
        }

        /// <summary>
        /// Derives the visible scroll range from the base range and the tick counts.
        /// </summary>
        internal void UpdateScaleBounds()
        {
            double dSig;
            // The tick size takes the sign of the axis direction so a descending range is trimmed
            // inwards too.
            if (BaseMin > BaseMax)
            {
                dSig = -Math.Abs(MinorStepSize);
            }
            else
            {
                dSig = Math.Abs(MinorStepSize);
            }
			// Without a minor step the whole base range is visible.
			if ( dSig == 0 )
			{
				ScrollMinValue = ToScaleValue(BaseMin);
				ScrollMaxValue = ToScaleValue(BaseMax);
			}
			else
			{
                // Base 0 to 100, step 10, 2 ticks before and 7 in all give a scroll range of 20 to
                // 50.
                ScrollMinValue = ToScaleValue(BaseMin) + (FirstTickIndex * dSig);
                if (dSig != 0)
                {
                    ScrollMaxValue = ToScaleValue(BaseMax) - ((MajorTickCount - FirstTickIndex) * dSig);
                }
                else
                {
                    ScrollMaxValue = ToScaleValue(BaseMax);
                }
                // X-data label axes also pass the scroll start, measured from BaseMin, to the
                // chart.
                if ( UsesXDataLabels() )
                    Chart.SetScrollPosition((int) (ScrollMinValue - BaseMin));
            }
		}

		/// <summary>
		/// The tick counts must be updated before the bounds, because UpdateScaleBounds reads them.
		/// </summary>
		internal void RecalculateScale(int gSize)
		{
			UpdateTickCounts(gSize);
            UpdateScaleBounds();
		}


        /// <summary>
        /// gSize 300 over scroll range 20 to 50 gives 10 pixels per unit; without data or with an
        /// empty range the factor is 1.
        /// </summary>
        internal void UpdatePixelFactor( int gSize)
        {
			PixelFactor = BaseMin ==  double.MaxValue || ScrollMaxValue == ScrollMinValue ? 1 : gSize / (ScrollMaxValue - ScrollMinValue);
		}

        /// <summary>
        /// Only X axes with X data use X-data labels.
        /// </summary>
        internal bool UsesXDataLabels()
        {
            return !this.IsYAxis && this.HasXData;
        }

        /// <summary>
        /// Far puts labels on the flipped side; a visible axis flips once more when the crossing
        /// axis is reversed.
        /// </summary>
        internal bool IsLabelPositionFlipped()
        {
            bool bCont = this.AxisSide == AxisPosition.Far;
            AxisBase ab;
            if (this.IsYAxis)
            {
                ab = this.Chart.OwnerChart.AxisX;
            }
            else
            {
                ab = this.Chart.OwnerChart.AxisY;
            }
            // Needs Chart set, since the crossing axis is read from the owning chart.
            if ( (this.StyleFlags & AxisStyle.HideAxis) == 0 && ab.IsReversed() )
                bCont = !bCont;

            return bCont;
        }

		// track scrolling available
        private bool HasScrollTrack()
		{
			// Not when printing; needs the rk Scroll bit and some hidden ticks.
			return !Chart.m_bPrint && (Chart.OwnerChart.rk & AllowChart.Scroll) != 0 && MajorTickCount != 0;
		}

        /// <summary>
        /// Paints the scroll track beside limitPos, 8 pixels thick with a 1-pixel gap, on the side
        /// chosen by orientation and label flip.
        /// </summary>
        private void DrawScrollTrack(SeriesPainter m, IGraphicsEx gx, ref Rectangle bnd, int limitPos)
        {
            bool bCont = this.IsLabelPositionFlipped();
            Rectangle rc;
            if (IsHorizontal())
            {
                if (!bCont )
                {
                    rc = new Rectangle(bnd.X, limitPos - 8 - 1, bnd.Width, 8);
                }
                else
                {
                    rc = new Rectangle(bnd.X, limitPos + 1, bnd.Width, 8);
                }
            }
            else if (!bCont )
            {
                rc = new Rectangle(limitPos + 1, bnd.Y, 8, bnd.Height );
            }
            else
            {
                rc = new Rectangle(limitPos - 8 - 1, bnd.Y, 8, bnd.Height);
            }
            // The slider painter is created on first use.
            if (this.Painter==null)
                this.Painter = new SliderTrack();
            // The track uses the axis line color, or the chart's grid color when there is no axis
            // line.
            Color lcol = this.AxisLine == null ? this.Chart.GetElementColor(ElementColor.Grid, Color.Empty) : this.AxisLine.Color;
			SliderTrack.SliderFlags fl = 0;
			if (this.IsHorizontal())
			{
				fl |= SliderTrack.SliderFlags.Horizontal;
			}
			if ( !m.m_bDetecting)
				fl |= SliderTrack.SliderFlags.Secondary;
            // Receives the visible fraction of the base range and the tick counts; scroll 20 to 50
            // of 0 to 100 gives 0.3 with 2 ticks before and 7 in all.
            this.Painter.kp(gx, fl, this.Chart.OwnerChart.InsideColor, lcol, ref rc, (this.ScrollMaxValue - this.ScrollMinValue) / (this.BaseMax - this.BaseMin), this.FirstTickIndex, this.MajorTickCount);
        }

        /// <summary>
        /// Draws the 3D limit lines at limitPos for a horizontal axis: the floor limit when
        /// hasFloor, a depth line from the wall when flipped and dir is nonzero, and a face line of
        /// length facedir.
        /// </summary>
        private void DrawHorizontalLimit(SeriesPainter m, IGraphicsEx gx, Pen wp, int limitPos, int facedir, int dir, bool hasFloor, int t, int d)
        {
            if (hasFloor)
            {
                Chart.ShowHorzLimit(m, gx, wp, limitPos, true);
            }
            // Flipped labels send the face line against m_x3DSig; otherwise dir is added and it
            // follows m_x3DSig.
            if (this.IsLabelPositionFlipped())
            {
                if (dir != 0)
                {
                    t += Chart.m_x3DSig;
                    m.m_px3D.DrawLine(gx, wp, t, limitPos, Chart.m_zWall, t, limitPos, d);
                }
                facedir = -this.Chart.m_x3DSig * Math.Abs(facedir);
            }
            else
            {
                if (dir != 0)
                {
                    t -= this.Chart.m_x3DSig;
                }
                facedir += dir;
                facedir = this.Chart.m_x3DSig * Math.Abs(facedir);
            }
            if (facedir != 0)
            {
                m.m_px3D.DrawLine(gx, wp, t, limitPos, d, t + facedir, limitPos, d);
            }
        }

        /// <summary>
        /// Draws the limit lines for a vertical axis; with a floor the steps mirror
        /// DrawHorizontalLimit with a fixed one-pixel shift.
        /// </summary>
        private void DrawVerticalLimit(SeriesPainter m, IGraphicsEx g, Pen wp, int limitPos, int facedir, int dir, bool bLeftLimit, int t, int d)
        {
            if (Chart.m_bFloor)
            {
                if (bLeftLimit)
                {
                    Chart.ShowVertLimit(m, g, wp, limitPos, true);
                }
                if (this.IsLabelPositionFlipped())
                {
                    if (dir != 0)
                    {
                        t++;
                        m.m_px3D.DrawLine(g, wp, limitPos, t, Chart.m_zWall, limitPos, t, d);
                    }
                }
                else
                {
                    if (dir != 0)
                    {
                        t--;
                    }
                    facedir += dir;
                }
                if (facedir != 0)
                {
                    m.m_px3D.DrawLine(g, wp, limitPos, t, d, limitPos, t + facedir, d);
                }
            }
            else if (bLeftLimit)
            {
                // Without a floor only the left limit draws, as one line over the chart height at
                // wall depth.
                m.m_px3D.DrawLine(g, wp, limitPos, this.Chart.m_rcChart.bottom, Chart.m_zWall, limitPos, Chart.m_rcChart.top - 1, Chart.m_zWall);
            }
        }

        /// <summary>
        /// Decides whether a step fits and may grow dNewSize; a zero sx always fits.
        /// </summary>
        private bool FitsStep(double sx, double ds, ref double dNewSize)
        {
            if (sx != 0)
            {
                // With sx 2 and dNewSize 10, ds 30 gives 40 > 25, so dNewSize becomes 20; ds 10
                // fails this test but fits because it equals dNewSize; ds 12 fits only with
                // GridValues.
                if (ds + dNewSize > (dNewSize * sx) + dNewSize / sx)
                {
                    dNewSize = dNewSize * sx;
                    return true;
                }
                else
                {
                    return (ds == dNewSize) || (this.StyleFlags & AxisStyle.GridValues) != 0;
                }
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Places the title next to the axis rectangle at ax.Level and draws it; nothing happens
        /// without a title.
        /// </summary>
        internal void PaintTitle(SeriesPainter m, IGraphicsEx gx, Rectangle[] rcsAxis, ref LayoutInfo ax)
        {
            if (this.AxisTitle == null)
                return;
            Rectangle rc = rcsAxis[ax.Level];
            int iDesp = this.Chart.m_zDesp;
            // In 2D the depth shift grows by 0.7071 times ax.Top.
            if (!m.m_b3DViewVal)
            {
                iDesp += (int) (ax.Top * 0.7071);
            }
            if (this.IsHorizontal())
            {
                if (ax.IsVisible)
                {
                    rc.Y = rc.Bottom - iDesp + ax.Margin;
                    rc.X += iDesp;
                }
                else
                {
                    rc.Y -= ax.Extent.Height + ax.Margin;
                }
                rc.Height = ax.Extent.Height;
            }
            else
            {
                if (ax.IsVisible)
                {
                    rc.X -= ax.Extent.Width - iDesp + ax.Margin;
                    rc.Y -= iDesp;
                }
                else
                {
                    rc.X = rc.Right + ax.Margin;
                }
                rc.Width = ax.Extent.Width;
            }
            // While m_bDetecting is set the title area is filled solid black instead of drawn.
            if (m.m_bDetecting)
                gx.FillRectangle(Brushes.Black, rc);
            else 
                this.AxisTitle.DrawTitle(m, gx, null, ref rc, false);
        }

        /// <summary>
        /// Docks the title from the axis side: Near gives bottom or left, Far gives top or right,
        /// by orientation. Needs a title.
        /// </summary>
        internal void PositionTitle()
        {
            // AutoPlace is cleared while the dock changes and set again afterwards.
            this.AxisTitle.StateFlags &= ~TitleFlag.AutoPlace;
            switch (this.AxisSide)
            {
                case AxisPosition.Near:
                    this.AxisTitle.Dock = this.AxisTitle.DefaultDock = IsHorizontal() ? DockArea.Bottom : DockArea.Left;
                    break;
                case AxisPosition.Far:
                    this.AxisTitle.Dock = this.AxisTitle.DefaultDock = IsHorizontal() ? DockArea.Top : DockArea.Right;
                    break;
            }
            this.AxisTitle.StateFlags |= TitleFlag.AutoPlace;
		}
        
        /// <summary>
		///		Clears all labels that may have been entered for this axis.
		/// </summary>
		public void ClearLabels()
		{
            // Clears and drops both label lists; with a chart attached, GetInfo is requested, plus
            // BarFromLabels and a Changed bar event when the axis uses X-data labels and
            // OwnerChart.tg is set.
            if (this.Labels != null)
            {
                this.Labels.Clear();
				this.Labels = null;
			}
            if (this.KeyLabels != null)
            {
                this.KeyLabels.Clear();
				this.KeyLabels = null;
			}
            if (this.Chart != null)
            {
                SetPropFlag f = SetPropFlag.GetInfo;
                if (UsesXDataLabels() && Chart.OwnerChart.tg != null)
                {
                    f |= SetPropFlag.BarFromLabels;
                    ((IBarClient) Chart.OwnerChart.tg).BarEvent(BarEvent.Changed, 1);
                }
                Chart.NotifySetProp(f);
            }
        }

        #region Properties
        // ------------------------------------- my properties ---------------------

        /// <summary>
        ///		Setting this property to a specific number will always show exactly that minimum value for this axis. The default value of this
        ///		property is automatically set the the maximum value as determined by the chart.  Setting this to maximum will remove 
        ///		the fixed setting and enable autoscaling for this axis.
        /// </summary>
		[EldevexDescription("AxisBase.Min")]
		[TypeConverter("SysaVo.ChartFX.Designer.MinMaxConverter,ChartFX.Designer")]
		[RefreshProperties(RefreshProperties.All)]
		[NotifyParentProperty(true)]

        public double Min
        {
            get
            {
                return this.ScaleMin;
            }
            set
            {
                // Any real value fixes the minimum and turns auto-scaling off; either sentinel
                // stores double.MaxValue and turns auto-scaling back on.
                if (value != double.MaxValue && value != double.MinValue)
                {
                    this.BaseMin = this.ScaleMin = value;
                    this.StyleFlags &= ~AxisStyle.AutoScale;
                }
                else
                {
                    this.ScaleMin = double.MaxValue;
                    this.StyleFlags |= AxisStyle.AutoScale;
                }
				// When OwnerChart.akt is set, the chart data is refreshed with DeleteAxis.
				if ( Chart.OwnerChart.akt)
					Chart.OwnerChart.data.Refresh( BorderEdges.DeleteAxis );
                // The crossing axis recomputes its pending flags, and both axes' flags go into one
                // notification, because a new bound can reverse this axis and flip the other's
                // labels.
                AxisBase abY = IsYAxis ? Chart.OwnerChart.AxisX : Chart.OwnerChart.AxisY;
                abY.UpdatePendingFlags(true);
                Chart.NotifySetProp( this.PendingUpdateFlags | abY.PendingUpdateFlags | SetPropFlag.GetInfo | SetPropFlag.RedrawChart);
            }

        }
        
        /// <summary>
        ///		Setting this property to a specific number will always show exactly that maximum value for this axis. The default value of this
		///		property is automatically set the the maximum value as determined by the chart.  Setting this to minimum will remove 
		///		the fixed setting and enable autoscaling for this axis.
		/// </summary>
		[EldevexDescription("AxisBase.Max")]
		[TypeConverter("SysaVo.ChartFX.Designer.MinMaxConverter,ChartFX.Designer")]
		[RefreshProperties(RefreshProperties.All)]
		[NotifyParentProperty(true)]
		public double Max
        {
            get
            {
                return this.ScaleMax;
            }
            set
            {
                // Mirrors the Min setter: a real value fixes the maximum, a sentinel stores
                // double.MinValue and restores auto-scaling.
                this.ScaleMax = value;
                if (value != double.MinValue && value != double.MaxValue)
                {
                    this.BaseMax = this.ScaleMax = value;
                    this.StyleFlags &= ~AxisStyle.AutoScale;
                }
                else
                {
                    this.ScaleMax = double.MinValue;
                    this.StyleFlags |= AxisStyle.AutoScale;
                }
				if ( Chart.OwnerChart.akt)
					Chart.OwnerChart.data.Refresh( BorderEdges.DeleteAxis );
				AxisBase abY = IsYAxis ? Chart.OwnerChart.AxisX : Chart.OwnerChart.AxisY;
                abY.UpdatePendingFlags(true);
                Chart.NotifySetProp(this.PendingUpdateFlags | abY.PendingUpdateFlags | SetPropFlag.GetInfo | SetPropFlag.RedrawChart);
            }
        }

		/// <summary>
		/// Number of decimal values displayed
		/// </summary>
		[Obsolete("Use LabelsFormat.Decimals instead")]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int Decimals
		{
			get { return LabelFormat.Decimals; }
			set { LabelFormat.Decimals = value; }
		}

        /// <summary>
		/// Getks and sets the label font color for this axis.
		/// </summary>
		[EldevexDescription("AxisBase.TextColor")]
		[NotifyParentProperty(true)]
		public Color TextColor
        {
            get
            {
                // The stored color is resolved through the chart's AxisText element color.
                return Chart.GetElementColor(ElementColor.AxisText, this.LabelTextColor);
            }
            set
            {
                this.LabelTextColor = value;
                Chart.NotifySetProp(SetPropFlag.GetInfo);
            }
        }

		/// <summary>
		/// State of gridline display. If true then a line is draw at every interval and the line style is determined by the Grid property.
		/// </summary>
		[EldevexDescription("AxisBase.Gridlines")]
		[NotifyParentProperty(true)]
		[DefaultValue( false)]
		public bool Gridlines
        {
            get
            {
                return this.ShowGridlines;
            }
            set
            {
                // Gridline changes request info, grid and paint updates.
                this.ShowGridlines = value;
                Chart.NotifySetProp(SetPropFlag.GetInfo | SetPropFlag.GridChange | SetPropFlag.PaintChange);
            }
        }

		/// <summary>
		///		Defines the line style to be used at gridline locations on this axis.(see <see cref="Gridlines"/>)
		/// </summary>
		[EldevexDescription("AxisBase.Grid")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[NotifyParentProperty(true)]
		public Line Grid
        {
            get
            {
                // Created on first access so the designer always has a line to edit.
                if (this.GridLine == null)
					GridLine = this.CreateLine();
                return this.GridLine;
            }
        }

		[DefaultValue( true)]
		[EldevexDescription("AxisBase.Visible")]
		[NotifyParentProperty(true)]
		public bool Visible
		{
			// Visible is the inverse of the HideAxis bit.
			get { return (StyleFlags & AxisStyle.HideAxis) == 0 ; }
			set {
				if (!value)
					StyleFlags |= AxisStyle.HideAxis;
				else 
					StyleFlags &= ~AxisStyle.HideAxis;
                Chart.NotifySetProp(this.PendingUpdateFlags | SetPropFlag.GetInfo);
			}
		}

		/// <summary>
		/// Gets and set the data-label format.
		/// </summary>
		[Obsolete("Use LabelsFormat.Format instead")]
		[Browsable(false)]
		[EditorBrowsable(EditorBrowsableState.Never)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AxisFormat Format
		{
			get { return LabelFormat.Format; }
			set { LabelFormat.Format = value; }
		}

        /// <summary>
		/// Exposes methods to control formatting for labels in this axis.
		/// </summary>
		[Browsable(true)]
		[NotifyParentProperty(true)]
		[EldevexDescription("AxisBase.LabelsFormat")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content) ]
		public ValueFormat LabelsFormat
		{
			get
			{
				return LabelFormat;
			}
		}

        /// <summary>
        ///		Gets or sets the title of this axis.
        /// </summary>
        [EldevexDescription("AxisBase.Title")]
		[Browsable(true)]
        [NotifyParentProperty(true)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[TypeConverter(typeof(ExpandableObjectConverter))]
		public Title Title
        {
            get
            {
                // A title is created on first access, given the display info, aligned near, and
                // docked by PositionTitle.
                if (this.AxisTitle == null)
                {
                    this.AxisTitle = new Title();
                    DrawHelpers.SetDisplayInfoRecursive(this.AxisTitle, this.Chart);
					AxisTitle.VerticalAlignment = AxisTitle.DefaultVerticalAlignment = StringAlignment.Near;
					PositionTitle();
                }
                return this.AxisTitle;
            }
            set
            {
                this.AxisTitle = value;
                Chart.NotifySetProp(SetPropFlag.GetInfo);
            }
        }

		/// <summary>
		///  Gets or sets whether the axis scale always includes zero.
		/// </summary>
		[NotifyParentProperty(true)]
		[EldevexDescription("Axis.ForceZero")]
		[DefaultValue(true)]
		public bool ForceZero
		{
			// Sets the bit without notifying; ApplyNiceScale reads it on the next rounding.
			get	{ return HasStyle(AxisStyle.ForceZero); }
			set {SetStyle(AxisStyle.ForceZero, value, false);}
		}

        #region Serialization
		/// <summary>
		///  Check whether axis should be serialised
		///  </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeMin()
		{
            // Only fixed minimums are serialized.
            return (this.StyleFlags & AxisStyle.AutoScale) == 0 && this.ScaleMin != double.MaxValue ;
		}
        
		/// <summary>
		///  Check whether axis should be serialised
		///  </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeMax()
		{
			return (this.StyleFlags & AxisStyle.AutoScale) == 0 && this.ScaleMax != double.MinValue ;
		}
        
		/// <summary>
		///  Check whether axis should be serialised
		///  </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeTextColor()
		{
            // Empty color means the chart's element color is used, so nothing is stored.
            return this.LabelTextColor != Color.Empty;
        }

		/// <summary>
		///	 Specifies the color to use in alternating in labels in this axis.  An alternate color is used when alternating 3D, when
		///  when showing multiple axe on polar graphs, and when showing labels and titles where only one axis is being presented.
		/// </summary>
		[NotifyParentProperty(true)]
		[EldevexDescription("AxisBase.AlternateColor")]
		public Color AlternateColor
		{
			// Stored color resolved through the chart's AxisText1 element color.
			get { return Chart.GetElementColor(ElementColor.AxisText1, AlternateFillColor); }
			set 
			{ 
				AlternateFillColor = value; 
				Chart.NotifySetProp(SetPropFlag.GetInfo);
			}
		}


		/// <summary>
		///  Check whether axis should be serialised
		///  </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeAlternateColor()
		{
			return this.AlternateFillColor != Color.Empty;
		}
		#endregion

		#endregion

		/// <summary>
		/// Returns a string representation of the Axis.
		/// </summary>
		/// <returns>SysaVo.ChartFX.Axis</returns>
		public override string ToString() 
		{ 
			// Same text for every axis.
			return "SysaVo.ChartFX.Axis"; 
		}


        internal bool HasStyle(AxisStyle tn)
        {
            return (this.StyleFlags & tn) != 0;
        }

        /// <summary>
        /// Sets or clears the bits in tn; jj also asks the chart for a GetInfo update.
        /// </summary>
        internal void SetStyle(AxisStyle tn, bool state, bool jj)
        {
            if (state)
            {
                this.StyleFlags |= tn;
            }
            else
            {
                this.StyleFlags &= ~tn;
            }
            if (jj)
                Chart.NotifySetProp(SetPropFlag.GetInfo);
        }
	}
}
