/*
 * Defines one chart axis and the fixed-slot collection that owns a chart's axes. Axis property
 * setters store into fields of its base and then report which parts of the chart must be redone,
 * by passing SetPropFlag bits to Chart.NotifySetProp. Axis also answers the chart's UI layer:
 * label callbacks, context-menu commands, and mouse-drag scrolling. It also offers zoom and scroll
 * views in data units. AxisCollection keeps axes in array slots whose position equals each axis'
 * AxisIndex. It runs the per-axis passes the chart calls during layout, measuring, scale commits
 * and hit testing, each over every non-null slot.
 */
namespace SysaVo.ChartFX {
	using System;
    using System.Drawing;
    using SysaVo.ChartFX.Base;
    using SysaVo.ChartFX.Design;
    using System.Collections;
    using System.ComponentModel;

	/**
	* Axis is used to define a X or Y axis.
	*/
	/// <include file='Doc/Axis.xml' path='doc/class[@name="Axis"]/*' />
	public sealed class Axis : AxisBase, IPersistable, IUIObjectTrack, IUIObject
	{
		/// <summary>
		/// Set by AxisCollection.HitTestAxes when the pointer is over the axis but not on its
		/// number band. It is cleared in EndMouseTrack. While set, HitType reports a trackable axis
		/// and MouseTrack returns true.
		/// </summary>
		internal bool IsMouseTracked;
		/// <summary>
		/// PixelsPerUnit as it was before the first Zoom call, so ZoomOff can restore it.
		/// </summary>
		private double m_dblCachedZoomUnit;
		internal Axis(bool bYData) : base(bYData)
		{
		}
		/// <include file='Doc/Axis.xml' path='doc/method[@name="ctor"]/*' />
		public Axis()
		{
		}

		/// <summary>
		/// With HitTrack, hit-tests the axis' painted band at the painter's detect point and reports
		/// HitNumber. Otherwise adds the axis' pending layout flags and reports which of the
		/// requested alignments the visible axis takes.
		/// </summary>
		internal AlignFlags GetInnerRect(SeriesPainter painter, IGraphicsEx g, Rectangle[] rcBounds, ref SetPropFlag wFlags, AlignFlags eqrect)
		{
			// A hidden axis neither hit-tests nor takes any alignment.
			if (!Visible)
				return 0;
			// In hit-test mode no layout flags are touched, and the only possible results are
			// HitNumber or 0.
			if ((eqrect & AlignFlags.HitTrack) != 0)
				return PaintLocation.Contains(painter.m_xDetect, painter.m_yDetect) ? AlignFlags.HitNumber : 0;
			wFlags |= PendingUpdateFlags;
			return eqrect & (AlignFlags.Left | AlignFlags.Center | AlignFlags.Right);
		}

		/// <summary>
		/// Raises the chart's GetAxisLabel event only when the Notify style bit is set. It returns
		/// the handler's text if the handler changed it, and the original label otherwise.
		/// </summary>
		protected override string GetAxisLabelX(string label)
		{
			if ((StyleFlags & AxisStyle.Notify) == 0) return label;
			AxisLabelEventArgs args = new AxisLabelEventArgs(this, label);
			Chart.OwnerChart.OnGetAxisLabel(args);
			if (args.isLabelChanged) return args.labelText;
			return label;
		}

		/// <summary>
		/// Same Notify gate as GetAxisLabelX. If a handler marks the event handled, null is
		/// returned even when the text was also changed. Callers can then tell "suppress this
		/// label" apart from "use this text".
		/// </summary>
		protected override string GetPointLabelX(string label, int series, int point)
		{
			if ((StyleFlags & AxisStyle.Notify) == 0) return label;
			PointLabelEventArgs args = new PointLabelEventArgs(label, series, point, this);
			Chart.OwnerChart.OnGetPointLabel(args);
			if (args.isLabelChanged) label = args.labelText;
			if (!args.isHandled) return label;
			return null;
		}

		/// <summary>
		/// A missing axis title makes Title fall back to a localized string keyed "YAxis" or
		/// "XAxis", and makes ShortTitle null.
		/// </summary>
		string IUIObject.GetString(UIString iElem)
		{
			switch (iElem)
			{
				case UIString.Title: if (AxisTitle != null) return AxisTitle.Text;
					return Chart.OwnerChart.LoadString(IsYAxis?"YAxis":"XAxis");
				case UIString.ShortTitle: if (AxisTitle != null) return AxisTitle.ShortTitle;
					return null;
				default: return null;
			}
		}

		/// <summary>
		/// Only the text colour is exposed; every other UI colour request gets Color.Empty.
		/// </summary>
		Color IUIObject.GetColor(UIColor col)
		{
			if (col == UIColor.Text) return this.TextColor;
			return Color.Empty;
		}
		/// <summary>
		/// Most commands toggle one setting, and each assignment goes through the public property
		/// so the chart is notified.
		/// </summary>
		void IUIObject.OnCommandEvent(object cmdHostAlwaysNull, CommandsEventArgs args)
		{
			switch ((CommandID)args.nID)
			{
				case CommandID.EDIT_GRIDLINES: Gridlines = !Gridlines;
					break;
				case CommandID.EDIT_INTERLACE: this.Interlaced = !this.Interlaced;
					break;
				case CommandID.EDIT_VISIBLE: Visible = !Visible;
					break;
                // Marks is flipped by hand on the Style flags because no bool property wraps it
                // here.
                case CommandID.EDIT_MARKS: if ((Style & AxisStyle.Marks) == 0) this.Style|=AxisStyle.Marks;else this.Style &= ~AxisStyle.Marks;
                    break;
                // Only 0 and 90 are treated as states: 90 becomes 0, and 0 or any other angle,
                // such as 45, becomes 90.
                case CommandID.EDIT_VERTICALLABELS: this.LabelAngle = (short)(this.LabelAngle == 0 ? 90 : 0);
                    break;
                case CommandID.EDIT_STAGGERED: Staggered = !Staggered;
					break;
				case CommandID.FORMAT_FONT: Font = DrawHelpers.ShowFontDialog(Font);
					break;
				// The new colour keeps the current alpha and takes RGB from palette entry nID2.
				// With alpha 128 and a pure red palette entry, the result is half-transparent red.
				case CommandID.FORMAT_LABELCOLOR: this.TextColor = Color.FromArgb(this.TextColor.A,Chart.OwnerChart.Palette.Colors[args.nID2]);
					break;
				case CommandID.ENG_PROPERTIES: UI.PropertyDialogs.ShowProperties(Chart.OwnerChart.DialogOwner, Chart.OwnerChart, this, Chart.OwnerChart.GetUIObject("UI.PropertyFrame", typeof(UI.PropertyFrame)), 2);
					break;
				// Unrecognised commands set bContinue so the command can be passed on to another
				// handler.
				default: args.bContinue = true;
					break;
			}
		}

		/// <summary>
		/// Before the menu is shown, refreshes the check marks of four command-bar entries from the
		/// gridline, stagger, vertical-label and interlace settings.
		/// </summary>
		int IUIObject.GetCommandMenu(object objNotUsed,int nID,int nID2)
		{
            ICommandBar w = Chart.OwnerChart.Commands;
            w.GetCommandFromPos(86).Checked = Gridlines;
            w.GetCommandFromPos(91).Checked = Staggered;
			w.GetCommandFromPos(90).Checked=(this.LabelAngle==90);
            w.GetCommandFromPos(87).Checked = this.Interlaced;
			return 38;
		}

		/// <summary>
		/// IsMouseTracked decides whether a click on the axis starts a drag (TrackableAxis) or is
		/// treated as a scroll hit.
		/// </summary>
		HitType IUIObject.HitType
		{
			get { 
				return this.IsMouseTracked ? HitType.TrackableAxis : HitType.AxisScroll;
			}
		}
		bool IUIObject.MouseTrack(int nX,int nY)
		{
			return IsMouseTracked;
		}
		/// <summary>
		/// Painter tracking must begin before MouseTracking calls Painter.Track. The drag direction
		/// follows the axis orientation.
		/// </summary>
		UITrackDirection IUIObjectTrack.BeginMouseTrack(int nX,int nY)
		{
			Painter.BeginTrack(nX,nY);
			if (Horizontal) return UITrackDirection.Horizontal;
			return UITrackDirection.Vertical;
		}
		/// <summary>
		/// The scroll position moves only when the painter reports a change, and
		/// ApplyScrollPosition then clamps it.
		/// </summary>
		void IUIObjectTrack.MouseTracking(int nX,int nY)
		{
			if (Painter.Track(nX,nY)) ApplyScrollPosition(Painter.TrackPosition);
		}
		/// <summary>
		/// Clearing the flag makes the next hit test decide afresh whether a drag is possible.
		/// </summary>
		void IUIObjectTrack.EndMouseTrack(int nX,int nY)
		{
			Painter.EndTrack();
			IsMouseTracked = false;
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="DataFormat"]/*' />
		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ValueFormat DataFormat
		{
			get
			{
				// Created on first read and kept in DataFormat2, so later reads return the same
				// object.
				if (DataFormat2 == null)
					DataFormat2 = new ValueFormat(this);
				return DataFormat2;
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="ScaleUnit"]/*' />
		[EldevexDescription("Axis.ScaleUnit"), DefaultValue(1.0), NotifyParentProperty(true)]
		public double ScaleUnit
		{
			get { return ScaleUnit2; }
			set
			{
				ScaleUnit2=value;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.REPOS|SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file="Doc/AxisOfAxes.xml" path='doc/property[@name="Step"]/*' />
		[EldevexDescription("Axis.Step"),DefaultValue(0.0), NotifyParentProperty(true)]
		public double Step
		{
			get
			{
				// A step that is not positive, including NaN because of the !(x>0) form, reads as
				// 0 on simple gallery charts. Otherwise the stored value is returned as is, even
				// if negative.
				if (!(StepSize>0) && Chart.OwnerChart.IsSimpleGallery) return 0;
				return StepSize;
			}
			set
			{
				StepSize=value;
				Chart.NotifySetProp(SetPropFlag.REPOS|SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="MinorStep"]/*' />
		[EldevexDescription("Axis.MinorStep"),DefaultValue(0.0)]
		[NotifyParentProperty(true)]
		public double MinorStep
		{
			get
			{
				// Zero, negative and NaN minor steps all read as 0.
				if (!(MinorStepSize>0)) return 0;
				return MinorStepSize;
			}
			set
			{
				MinorStepSize=value;
				Chart.NotifySetProp(SetPropFlag.REPOS|SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="LogBase"]/*' />
		[EldevexDescription("Axis.LogBase"),DefaultValue(0.0)]
		[NotifyParentProperty(true)]
		public double LogBase
		{
			get{ return LogBase2;}
			set
			{
				LogBase2=value;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.REPOS|SetPropFlag.POINTCOORD|SetPropFlag.UPDATE);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Font"]/*' />
		[EldevexDescription("Axis.Font")]
		public Font Font
		{
			get{ return ActiveFont;}
			set
			{
				// The previous custom font is released before it is replaced. The getter returns
				// ActiveFont, so it can report a font other than CustomFont.
				DrawHelpers.Discard(CustomFont);
				CustomFont = value;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.POINTCOORD);
			}
		}

		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Style"]/*' />
		[Browsable(false),DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public AxisStyle Style
		{
			get{ return StyleFlags;}
			set
			{
				StyleFlags=value;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.REPOS|SetPropFlag.POINTCOORD|SetPropFlag.DRAWNBACK|SetPropFlag.COLORS);
			}
		}

		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="TickMark"]/*' />
		[EldevexDescription("Axis.TickMark"), DefaultValue(TickMark.Outside), NotifyParentProperty(true)]
		public TickMark TickMark
		{
			get { return MajorTickMark;}
			set
			{
				MajorTickMark=value;
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="PixPerUnit"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public double PixPerUnit
		{
			get { return PixelsPerUnit; }
			set 
			{
				PixelsPerUnit=value;
				Chart.NotifySetProp(SetPropFlag.REPOS|SetPropFlag.POINTCOORD);
			}
		}

		/// Property
		/// <include file="Doc/AxisOfAxes.xml" path='doc/property[@name="LabelValue"]/*' />
		[EldevexDescription("Axis.LabelValue"),DefaultValue(1.0),NotifyParentProperty(true)]
		public double LabelValue
		{
			get
			{
				return LabelScale;
			}
			set
			{
				LabelScale = value;
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Label"]/*' />
		[Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
		public LabelList Label
		{
			get
			{
				if (Labels == null) Labels = new LabelList(Chart, UsesXDataLabels());
				return Labels;
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="KeyLabel"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public LabelList KeyLabel
		{
			get
			{
				if (KeyLabels == null) KeyLabels = new LabelList(Chart, UsesXDataLabels());
				return KeyLabels;
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="MinorTickMark"]/*' />
		[EldevexDescription("Axis.MinorTickMark"),DefaultValue(TickMark.None), NotifyParentProperty(true)]
		public TickMark MinorTickMark
		{
			get { return MinorTickMark2;}
			set
			{
				MinorTickMark2=value;
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Grid"]/*' />
		[
			EldevexDescription("Axis.MinorGrid"),
			NotifyParentProperty(true),
			DesignerSerializationVisibility(DesignerSerializationVisibility.Content)
		]
		public Line MinorGrid
		{
			get
			{
				if(MinorGridLine == null)
					MinorGridLine = CreateLine();
				return MinorGridLine;
			}
		}

		/// Property
		/// <include file='Doc/Axis.xml' path='doc/property[@name="LabelAngle"]/*' />
		[
			EldevexDescription("Axis.LabelAngle"),
			DefaultValue((short)0),
			NotifyParentProperty(true)
		]
		public short LabelAngle
		{
			get
			{
				return LabelAngle2;
			}
			set
			{
				// Negative angles are wrapped by adding 360 until non-negative: -90 becomes 270
				// and -450 becomes 270. Values of 360 or more are stored unchanged.
				LabelAngle2 = value;
				while (LabelAngle2 < 0) LabelAngle2 += 360;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.POINTCOORD|SetPropFlag.DRAWNBACK|SetPropFlag.COLORS);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Gridlines"]/*' />
		[EldevexDescription("Axis.MinorGridlines"),DefaultValue(false), NotifyParentProperty(true)]
		public bool MinorGridlines
		{
			get { return ShowMinorGridlines; }
			set
			{
				ShowMinorGridlines=value;
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="AutoScale"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool AutoScale
		{
			get{ return HasStyle(AxisStyle.Autoscale);}
			set{ SetStyle(AxisStyle.Autoscale,value,false); }
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Notify"]/*' />
		[EldevexDescription("Axis.Notify"),DefaultValue(false), NotifyParentProperty(true)]
		public bool Notify
		{
			get{ return HasStyle(AxisStyle.Notify);}
			set{ SetStyle(AxisStyle.Notify,value,true); }

		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="FirstLabel"]/*' />
		[EldevexDescription("Axis.FirstLabel"),DefaultValue(0), NotifyParentProperty(true)]
		public int FirstLabel
		{
			get { return FirstLabelIndex; }
			set
			{
				FirstLabelIndex=value;
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Staggered"]/*' />
		[EldevexDescription("Axis.Staggered"), DefaultValue(false), NotifyParentProperty(true)]
		public bool Staggered
		{
			get { return HasStyle(AxisStyle.Staggered); }
			set
			{
				SetStyle(AxisStyle.Staggered,value,true);
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.REPOS|SetPropFlag.POINTCOORD|SetPropFlag.DRAWNBACK|SetPropFlag.COLORS);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Interlaced"]/*' />
		[EldevexDescription("Axis.Interlaced"),DefaultValue(false), NotifyParentProperty(true)]
		public bool Interlaced
		{
			get { return HasStyle(AxisStyle.Interlaced); }
			set
			{
				SetStyle(AxisStyle.Interlaced,value,false);
				Chart.NotifySetProp(SetPropFlag.COLORS|SetPropFlag.POINTCOORD|SetPropFlag.DRAWNBACK);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Inverted"]/*' />
		[EldevexDescription("Axis.Inverted"), DefaultValue(false), NotifyParentProperty(true)]
		public bool Inverted
		{
			get { return HasStyle(AxisStyle.Inverted); }
			set {
				// ScaleMin equal to double.MaxValue skips the reorder step.
				if (ScaleMin!=double.MaxValue)
				{
					// OrderScaleBounds runs only when the current min/max order disagrees with the
					// requested direction, that is, inverting while min < max or un-inverting
					// while min > max.
					if (value && ScaleMin<ScaleMax || !value && ScaleMin>ScaleMax) OrderScaleBounds();
				}
				SetStyle(AxisStyle.Inverted,value,true);
				// Flags for all four sides go straight to OwnerChart.OnSetProp here instead of
				// through Chart.NotifySetProp.
				Chart.OwnerChart.OnSetProp(SetPropFlag.LEFT|SetPropFlag.TOP|SetPropFlag.RIGHT|SetPropFlag.BOTTOM);
				if (Chart.OwnerChart.IsSimpleGallery) Chart.OwnerChart.Borders.InvalidateEdges(BorderEdges.Left);
			}
		}
		

		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="CustomFormat"]/*' />
		[Browsable(false), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden),EditorBrowsable(EditorBrowsableState.Never),Obsolete("Use LabelsFormat.CustomFormat instead")]
		public string CustomFormat
		{
			get { return LabelFormat.CustomFormat; }
			set { LabelFormat.CustomFormat=value; }
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Position"]/*' />
		[EldevexDescription("Axis.Position"),NotifyParentProperty(true)]
		public AxisPosition Position
		{
			get{return AxisSide;}
			set
			{
				AxisSide=value;
				// The side flags are captured before UpdatePendingFlags recomputes them. The
				// notification then covers both the side the axis left and the side it moved to,
				// for example Left and Right.
				SetPropFlag wPrev=PendingUpdateFlags;
				if (AxisTitle != null)  PositionTitle();
				UpdatePendingFlags(true);
				Chart.NotifySetProp(SetPropFlag.POINTCOORD|(wPrev|PendingUpdateFlags));
			}
		}
		
		/// Property
		/// <summary>
		/// Pixels between the axis and the inner rectangle
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int Separation
		{
			get{ return LabelSeparation;}
			set
			{
				LabelSeparation=value;
				Chart.NotifySetProp(PendingUpdateFlags|SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Line"]/*' />
		[EldevexDescription("Axis.Line")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content), NotifyParentProperty(true)]
		public Line Line
		{
			get
			{
				if (AxisLine == null) AxisLine = CreateLine();
				return AxisLine;
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="YAxis"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool YAxis
		{
			get{return IsYAxis;}
			set
			{
				IsYAxis=value;
				Chart.NotifySetProp(SetPropFlag.LEFT|SetPropFlag.TOP|SetPropFlag.RIGHT|SetPropFlag.BOTTOM|SetPropFlag.POINTCOORD);
			}
		}
		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Gridlines"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int ScrollPosition
		{
			get{return FirstTickIndex;}
			set
			{
				FirstTickIndex=value;
				UpdateScaleBounds();
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}

		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Gridlines"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public int ScrollSize
		{
			get{return MajorTickCount;}
		}

		/// Property
		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="Horizontal"]/*' />
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
		public bool Horizontal
		{
			get { return IsHorizontal(); }
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/property[@name="CustomSteps"]/*' />
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ICollection CustomSteps
		{
			get {
				return CustomSteps2;
			}
			set
			{
				// The passed collection is copied into a new double array, so later changes to it
				// do not reach the axis. A null value throws on Count.
				CustomSteps2=new double[value.Count];
				value.CopyTo(CustomSteps2,0);
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="ShouldSerializePosition"]/*' />
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializePosition() {
			// Axes with HasXData default to AxisPosition.Default, and others to Bottom, which is
			// the side GetOrCreateAxis gives new axes. Only a position different from that default
			// is serialized.
			return HasXData && AxisSide!=AxisPosition.Default || !HasXData && AxisSide!=AxisPosition.Bottom;
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="ShouldSerializeFont"]/*' />
		[EditorBrowsable(EditorBrowsableState.Never)]
		public bool ShouldSerializeFont() {
			return CustomFont!=null;
		}

		/// <summary>
		/// Widens the scroll range to whole multiples of the minor step. The absolute value of
		/// MinorStepSize is used, and a zero step leaves the range untouched.
		/// </summary>
		internal void AlignRangeToStep()
		{
			double i=Math.Abs(MinorStepSize);
			if (i==0) return;
			// A nonzero LogBase2 means the range is in logarithmic units, so it is snapped to
			// whole units: 0.3..2.4 becomes 0..3.
			if (LogBase2!=0)
			{ // Round to whole logarithmic units
				ScrollMinValue=Math.Floor(ScrollMinValue);
				ScrollMaxValue=Math.Ceiling(ScrollMaxValue);
			}
			else // Make sure it's divisible by the step
				if (BaseMin<BaseMax)
				{
					// On an ascending base, the grid is anchored at BaseMin and the range grows
					// outward. With BaseMin 0, step 5 and range 3..12, min becomes 0 (floor of
					// 0.6) and max becomes 15 (ceiling of 2.4).
					ScrollMinValue=BaseMin+DrawHelpers.FloorEpsilon((ScrollMinValue-BaseMin)/i)*i;
					ScrollMaxValue=BaseMin+DrawHelpers.CeilingEpsilon((ScrollMaxValue-BaseMin)/i)*i;
				}
				else 
				{
					// On a descending base, ceiling and floor swap so the range still grows. With
					// BaseMin 100, step 10 and range 95..12, min becomes 100 (ceiling of -0.5) and
					// max becomes 10 (floor of -8.8).
					ScrollMinValue=BaseMin+DrawHelpers.CeilingEpsilon((ScrollMinValue-BaseMin)/i)*i;
					ScrollMaxValue=BaseMin+DrawHelpers.FloorEpsilon((ScrollMaxValue-BaseMin)/i)*i;
				}		
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="SetScrollView"]/*' />
		public void SetScrollView(double min,double max) {
			if (UsesXDataLabels()) Chart.ApplyAxisBounds(); // Set scale info
			// Category X axes are widened by half a unit on each side so the end points are not
			// cut in half. Asking for 2..5 gives 1.5..5.5, and GetScrollView subtracts the half
			// units again.
			if (!IsYAxis && !Chart.m_bUseXData) { // Enlarge the data values
				min-=.5;
				max+=.5;
			}
			// On a descending base, the request must also run high to low. It is clipped to
			// [BaseMax, BaseMin], and a low-to-high or empty request returns with nothing changed.
			if (BaseMin>BaseMax) {
                min = Math.Min(min, BaseMin);
                max = Math.Max(max, BaseMax);
				if (min<=max) {
					return;
				}
			}
			else {
                // On an ascending base, the request is clipped to [BaseMin, BaseMax]. With base
                // 0..10, a request of -3..4 becomes 0..4, and a request lying wholly outside the
                // base, or empty after clipping, returns unchanged.
                min = Math.Max(min, BaseMin);
                max = Math.Min(max, BaseMax);
				if (min >= max) {
					return;
				}
			}
			// Bounds are stored in scale units (for example logarithmic ones) through
			// ToScaleValue, and only then snapped by AlignRangeToStep.
			ScrollMinValue = ToScaleValue(min);
			ScrollMaxValue = ToScaleValue(max);
			// PixelsPerUnit is zeroed and UsesScrollRange is set so that later layout uses the new
			// ScrollMin/ScrollMax values.
			PixelsPerUnit=0;
			UsesScrollRange=true;
			AlignRangeToStep();
			SetPropFlag wFlags=SetPropFlag.UPDATE|SetPropFlag.POINTCOORD|SetPropFlag.REPOS|SetPropFlag.LABELS|SetPropFlag.GRIDS|SetPropFlag.TICKS|SetPropFlag.SCROLL;
			if (UsesXDataLabels()) wFlags|=SetPropFlag.FSIZE;
            Chart.NotifySetProp(wFlags);
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="GetScrollView"]/*' />
		public void GetScrollView(out double pdMin,out double pdMax) {
			pdMin=ScrollMinValue;
			pdMax=ScrollMaxValue;
			// Removes the half-unit padding that SetScrollView adds on category X axes. Before
			// clipping and alignment, a round trip returns the requested values.
			if (!IsYAxis && !Chart.m_bUseXData) {
				pdMin+=.5;
				pdMax-=.5;
			}
		}
		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="Zoom"]/*' />
		public void Zoom(double min,double max)
		{
			// Only the first Zoom in a sequence caches PixelsPerUnit. Repeated zooms therefore
			// keep the pre-zoom value that ZoomOff restores.
			if (!IsPixelScaled)
			{
				IsPixelScaled=true;
				m_dblCachedZoomUnit=PixelsPerUnit;
			}
            SetScrollView(min, max);
		}

		/// <include file='Doc/AxisOfAxes.xml' path='doc/method[@name="ZoomOff"]/*' />
		public void ZoomOff()
		{
			// Without a preceding Zoom, this does nothing.
			if (!IsPixelScaled) return;
			PixelsPerUnit=m_dblCachedZoomUnit;
			IsPixelScaled=false;
			SetPropFlag wFlags=(SetPropFlag.UPDATE|SetPropFlag.POINTCOORD|SetPropFlag.REPOS|SetPropFlag.LABELS|SetPropFlag.GRIDS|SetPropFlag.TICKS|SetPropFlag.SCROLL);
			if (UsesXDataLabels()) wFlags|=SetPropFlag.FSIZE;
			Chart.NotifySetProp(wFlags);
		}

		internal void ApplyScrollPosition(int n)
		{
			// Clamped to 0..MajorTickCount inclusive. Unlike the ScrollPosition setter, this path
			// raises UserScroll, and it does so only when the position actually changes.
			if (n<0) n=0;
			if (n>MajorTickCount) n=MajorTickCount;
			if (n!=FirstTickIndex)
			{
				FirstTickIndex=n;
				UpdateScaleBounds();
				AxisEventArgs args=new AxisEventArgs(this);
				Chart.OwnerChart.OnUserScroll(args);
				Chart.NotifySetProp(SetPropFlag.POINTCOORD);
			}
		}
	}

	/// <include file="Doc/AxisOfAxes.xml" path='doc/class[@name="AxisCollection"]/*' />
	public class AxisCollection : MarshalByRefObject, ICollection, IEnumerable, IPersistable, IDisposable
	{
		/// <summary>
		/// Fixed-size slots, any of which may be null. A slot's position is the AxisIndex of the
		/// axis stored in it.
		/// </summary>
		internal Axis[] Axes;
		/// <summary>
		/// Display info shared by every axis in the collection. It is pushed into each new axis
		/// with SetDisplayInfoRecursive and receives the pending flags from CommitAxisFlags.
		/// </summary>
		internal ChartDisplayInfo Scale;
		/// <summary>
		/// Starts with four slots: the Y axis in slot 0, the X axis in slot 2, and slots 1 and 3
		/// empty. Both given axes are marked HasXData, which changes their serialized default
		/// Position.
		/// </summary>
		internal AxisCollection(ChartDisplayInfo scaleInfo,Axis axisX,Axis axisY)
		{
			Scale=scaleInfo;
			Axes=new Axis[4];
			Axes[0]=axisY;
			axisY.AxisIndex=0;
			axisY.HasXData=true;
			DrawHelpers.SetDisplayInfoRecursive(axisY,Scale);
			Axes[2]=axisX;
			axisX.AxisIndex=2;
			axisX.HasXData=true;
			DrawHelpers.SetDisplayInfoRecursive(axisX,Scale);
			Axes[1]=null;
			Axes[3]=null;
		}
		/// <summary>
		/// After disposal Axes is null, so any further member that reads it throws.
		/// </summary>
		void IDisposable.Dispose()
		{
			foreach (IDisposable axis in Axes)
			{
				if (axis!=null) axis.Dispose();
			}
			Axes=null;
		}

		void IPersistable.Serialize(bool bStoring, IPersistBase base1)
		{
			ObjFlags wFlags=ObjFlags.ObjectProperty;
			if ((base1.FileMask&4)==0) wFlags|=ObjFlags.Safe;
			Axes=(Axis[])base1.Serialize("Axis",Axes,"Axis",wFlags);
			// After loading, each axis' AxisIndex is reset to its array slot, keeping the slot and
			// index in step.
			if (!bStoring)
			{
				int i=0;
				foreach (Axis axis in Axes)
				{
					if (axis!=null) axis.AxisIndex=i;
					++i;
				}
			}
		}

		/// <summary>
		/// Resets the scale of autoscaling axes. It skips axes whose Index is 0, and it skips X
		/// axes unless bForce is set.
		/// </summary>
		internal void ResetAutoScales(bool bForce)
		{
			for (int i=0;i<Axes.Length;i++)
			{
				Axis axis=Axes[i];
				if (axis!=null && axis.Index!=0)
				{
					if (axis.IsYAxis || bForce)
					{
						if ((axis.StyleFlags&AxisStyle.Autoscale)!=0)
						{
							axis.ResetScale();
						}
					}
				}
			}
		}

		/// <summary>The axis in a slot, or null when the slot is empty or past the end.</summary>
		internal Axis Find(short index)
		{
			return index >= 0 && index < Axes.Length ? Axes[index] : null;
		}

		/// <summary>
		/// Goes through the indexer, so unlike Find it grows the array and creates the axis when
		/// the slot is empty.
		/// </summary>
		internal Axis FromIndex(short index)
		{
			return this[index];
		}

		/// <summary>
		/// Returns null for an index past the end instead of growing the array. The indexer and the
		/// Count setter grow it first.
		/// </summary>
		internal Axis GetOrCreateAxis(int index)
		{
			if (index>=Axes.Length) return null;
			if (Axes[index]==null)
			{
				Axis axis=new Axis();
				axis.AxisIndex=index;
				// Axes created here sit on the Bottom side and do not have HasXData set.
				axis.AxisSide=AxisPosition.Bottom;
				DrawHelpers.SetDisplayInfoRecursive(axis,Scale);
				Axes[index]=axis;
			}
			return Axes[index];
		}

		/// <include file="Doc/Chart.xml" path='//class[@name="AxisCollection"]/property[@name="Count"]/*' />
		public int Count
		{
			get { return Axes.Length; }
			set 
			{
				// Shrinking keeps the first value slots. Growing copies the old slots and then
				// creates an axis in each new one: going from 4 to 6 creates slots 4 and 5 and
				// leaves empty old slots empty.
				Axis[] arr=new Axis[value];
				int i=0;
				if (Axes!=null)
				{
					Array.Copy(Axes,0,arr,0,Math.Min(value,Axes.Length));
					i=Axes.Length;
				}
				Axes=arr;
				for (;i<value;i++) GetOrCreateAxis(i);
			}
		}

		/// <include file="Doc/Chart.xml" path='//class[@name="AxisCollection"]/property[@name="Item"]/*' />
		public Axis this[int nIndex]
		{
			get
			{ 
				// Reading past the end grows the collection to nIndex+1 slots, so this[7] on four
				// slots adds axes at 4 through 7.
				if (nIndex>=Axes.Length)
					Count=nIndex+1;
				return GetOrCreateAxis(nIndex);
			}
		}
		void ICollection.CopyTo(Array dest, int index)
		{
			Axes.CopyTo(dest,index);
		}
		/// <include file="Doc/Chart.xml" path='//class[@name="AxisCollection"]/method[@name="CopyTo"]/*' />
		public void CopyTo(Axis[] items,int index)
		{
			Axes.CopyTo(items,index);
		}
		/// <include file="Doc/Chart.xml" path='//class[@name="AxisCollection"]/property[@name="SyncRoot"]/*' />
		object ICollection.SyncRoot
		{
			get{return Axes.SyncRoot;}
		}
		/// <include file="Doc/Chart.xml" path='//class[@name="AxisCollection"]/property[@name="IsSynchronized"]/*' />
		bool ICollection.IsSynchronized
		{
			get{return Axes.IsSynchronized;}
		}
		/// <summary>
		/// ORs together the alignments that the visible axes take for the requested eqrect.
		/// </summary>
		internal AlignFlags CollectAxisFlags(SeriesPainter painter,IGraphicsEx g,Rectangle[] rcBounds,AlignFlags eqrect)
		{
			SetPropFlag wFlags=0;
			AlignFlags rcEq=0;
			for (int i=0;i<Axes.Length;i++)
			{
				if (Axes[i]!=null) rcEq|=Axes[i].GetInnerRect(painter,g,rcBounds,ref wFlags,eqrect);
			}
			return rcEq;
		}
		/// <summary>
		/// Applies ApplyNiceScale with the same filter as ResetAutoScales and collects the
		/// resulting pending flags.
		/// </summary>
		internal void CommitAxisFlags(bool bUpdateScale,bool bForce)
		{
			Axis axis;
			SetPropFlag wFlags=0;
			for (int i=0;i<Axes.Length;i++)
			{
				axis=Axes[i];
				if (axis!=null && axis.Index!=0)
				{
					if (axis.IsYAxis || bForce)
					{
						axis.ApplyNiceScale();
						wFlags|=axis.PendingUpdateFlags;
					}
				}
			}
			// Flags reach the shared display info only when bUpdateScale is set and at least one
			// axis has flags.
			if (bUpdateScale && wFlags!=0) {
				ChartDisplayInfo scaleInfo = Scale;
				scaleInfo.PendingSetProp |= wFlags;
			}
		}

		internal void UpdateAxesLayout(int nSize)
		{
			for (int i=0;i<Axes.Length;i++)
			{
				if (Axes[i]!=null) Axes[i].RecalculateScale(nSize);
			}
		}

		/// <summary>
		/// Each axis is sized against the plot's height if it is a Y axis and its width otherwise.
		/// </summary>
		internal void LayoutAxes(SeriesPainter painter, int nWidth, int nHeight)
		{
			int nSize;
			for (int i=0;i<Axes.Length;i++)
			{
				Axis axis=Axes[i];
				if (axis!=null)
				{
					nSize=axis.IsYAxis?nHeight:nWidth;
					if ((axis.StyleFlags&AxisStyle.Hide)==0)
					{
						axis.CalculateStep(painter,nSize);
						axis.RecalculateScale(nSize);
					}
					else
					{
						// Hidden axes skip step calculation and show their whole base range.
						axis.ScrollMaxValue=axis.BaseMax;
						axis.ScrollMinValue=axis.BaseMin;
					}
					// The pixel factor is updated for every axis, hidden or not, after its range
					// is final.
					axis.UpdatePixelFactor(nSize);
				}
			}
		}

		internal void MeasureAxes(SetPropFlag wFlags, ref Rectangle rc, IGraphicsEx g)
		{
			for (int i=0;i<Axes.Length;i++)
			{
				Axis axis=Axes[i];
				if (axis!=null) {
					// Pending flags are refreshed before they are tested, so the rectangle is
					// offset by each axis' current side and MeasureExtent.
					axis.UpdatePendingFlags(false);
					if ((axis.PendingUpdateFlags&wFlags)!=0) DrawHelpers.OffsetRectByFlag(ref rc,axis.PendingUpdateFlags,axis.MeasureExtent(g));
				}
			}

		}

		internal void UpdateScaleFlags()
		{
			// The four axis-side bits are cleared first, so sides no longer used by any axis drop
			// out.
			Scale.m_dwFlags &= ~(ScaleFlag.axisLeft | ScaleFlag.axisTop | ScaleFlag.axisRight | ScaleFlag.axisBottom);
			ScaleFlag wFlags=0;
			for (int i=0;i<Axes.Length;i++)
			{
				Axis axis = Axes[i];
				if (axis!=null) {
					// Only axes without Autoscale contribute. Their SetPropFlag bits are cast
					// directly onto ScaleFlag bits.
					if ((axis.StyleFlags&AxisStyle.Autoscale)==0) wFlags|=(ScaleFlag)axis.PendingUpdateFlags;
				}
			}
			Scale.m_dwFlags |= wFlags;
		}

		/// <summary>
		/// Repositions every axis title, which lets titles follow axes that have moved.
		/// </summary>
		internal void ClearAxisLabels()
		{
			for (int i = 0; i < Axes.Length; i++)
			{
				Axis axis = Axes[i];
				if (axis!=null && axis.AxisTitle!=null) axis.PositionTitle();
			}
		}

		/// <summary>
		/// Returns the first axis, in slot order, whose number band contains the pointer, and
		/// passes the pointer's value along the axis out through objValue.
		/// </summary>
		internal IUIObject HitTestAxes(SeriesPainter painter, IGraphicsEx g, Rectangle[] rcItem, int nX, int nY, ref object objValue)
		{
			SetPropFlag wFlags=0;
			AlignFlags rcEq=0;
			for (int i=0;i<Axes.Length;i++)
			{
				Axis axis=Axes[i];
				if (axis!=null)
				{
					// HitTrack makes GetInnerRect only hit-test, without touching layout flags.
					rcEq=axis.GetInnerRect(painter,g,rcItem,ref wFlags,AlignFlags.HitTrack|AlignFlags.Left|AlignFlags.Center|AlignFlags.Right);
					if ((rcEq&AlignFlags.HitNumber)!=0)
					{
						// The coordinate along the axis is used: x for horizontal axes and y for
						// vertical ones.
						double dValue=axis.PixelToValue(axis.Horizontal?nX:nY);
						// Category-only axes subtract 0.5 from the computed value.
						if (axis.IsCategoryOnly(painter)) dValue-=.5;
						objValue=dValue;
						return axis;
					}
					else if ((rcEq&AlignFlags.HitTitle)!=0) return axis.AxisTitle;
					else if ((rcEq&AlignFlags.HitTrack)!=0) {
						axis.IsMouseTracked=true;
						return axis;
					}
				}
			}
			return null;
		}
		/// <summary>
		/// Enumerates the raw slots, so null entries for empty slots are included.
		/// </summary>
		System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() {
			return Axes.GetEnumerator();
		}
	}
}
