// Stand-in for the missing Chart control of SysaVo.ChartFX: it keeps the chart's data, series and
// axes in 001's own classes (ChartData, ChartSeriesSet, SeriesAttributes, AxisCollection) and
// paints the series with plain GDI+ (ChartPaint.cs).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Resources;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;

namespace SysaVo.ChartFX
{
	public partial class Chart : Control, IAdornmentHost, SysaVo.ChartFX.Extensions.IContainerX
	{
		internal static ResourceSet resourceSet;
		internal static ColorPalette sharedPalette;

		internal ChartDisplayInfo m_rDisplay;
		internal ChartSeriesSet globalAttributes;
		internal ChartData data;
		internal Axis axisX;
		internal Axis axisY;
		internal AxisCollection axes;
		private SeriesAttributes[] series = new SeriesAttributes[0];
		private LabelList serLeg;
		private LabelList serKey;
		private readonly PointAttributesList points;
		private readonly SeriesAttributesList seriesList;
		private IBorderAdornment borderObject;
		private Color insideColor = Color.White;
		internal CultureInfo cultureInfo;

		public Chart()
		{
			SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
			m_rDisplay = new ChartDisplayInfo(this);
			styleGeneric = styleChart = new ChartStyleInfo();
			globalAttributes = new ChartSeriesSet(this);
			axisX = new Axis(false);
			axisY = new Axis(true);
			axes = new AxisCollection(m_rDisplay, axisX, axisY);
			data = new ChartData(this);
			points = new PointAttributesList(this);
			serLeg = new LabelList(m_rDisplay);
			serKey = new LabelList(m_rDisplay);
			seriesList = new SeriesAttributesList(this);
			cultureInfo = CultureInfo.CurrentCulture;
			NSeries = 1;
		}

		/// <summary>The chart's data: the same object under the names 001 uses.</summary>
		internal ChartData dataGrid { get { return data; } }
		internal Axis m_rgAxisY { get { return axisY; } }
		internal AxisCollection m_rgAxisX { get { return axes; } }
		internal AxisCollection Axes { get { return axes; } }
		internal AxisCollection m_pAxes { get { return axes; } }
		internal ChartDisplayInfo scaleInfo { get { return m_rDisplay; } }
		internal Chart Borders { get { return this; } }
		internal Font currentFont { get { return Font; } }
		internal CultureInfo Culture { get { return cultureInfo; } }
		internal CultureInfo CurrentCulture { get { return cultureInfo; } }
		internal CultureInfo ReferentialCulture { get { return cultureInfo; } }
		internal Color backgroundColor { get { return BackColor; } }
		internal ChartStyleInfo m_SeriesColors { get { return styleGeneric; } }

		/// <summary>The values: Value(series, point); 1.0E+108 marks a point that is not drawn.</summary>
		public ChartDataObj Value { get { return data.valuesObj; } }

		public ChartDataObj XValue { get { return data.xValuesObj; } }

		public ChartDataObj IniValue { get { return data.iniValuesObj; } }

		public SeriesAttributesList Series { get { return seriesList; } }

		public PointAttributesList Point { get { return points; } }

		public AxisCollection Axis { get { return axes; } }

		public Axis AxisX { get { return axisX; } }

		public Axis AxisY { get { return axisY; } }

		public LabelList SerLeg { get { return serLeg; } }

		public LabelList SerKey { get { return serKey; } }

		public bool SerLegBox { get { return serLegBox; } set { serLegBox = value; OnSetProp(SetPropFlag.Legend); } }
		private bool serLegBox;

		public bool ShowTips { get; set; } = true;
		public bool AllowEdit { get; set; } = true;
		public bool ContextMenus { get; set; } = true;
		public bool ToolBar { get; set; }
		public bool Cluster { get { return cluster; } set { cluster = value; OnSetProp(SetPropFlag.Plot); } }
		private bool cluster;
		public bool Chart3D { get { return chart3D; } set { chart3D = value; OnSetProp(SetPropFlag.Plot); } }
		private bool chart3D;
		public bool View3D { get { return chart3D; } set { Chart3D = value; } }
		public bool MultipleColors { get { return multipleColors; } set { multipleColors = value; OnSetProp(SetPropFlag.Plot); } }
		private bool multipleColors;
		public Scheme Scheme { get { return globalAttributes.m_nScheme; } set { globalAttributes.m_nScheme = value; OnSetProp(SetPropFlag.Plot); } }

		public Color InsideColor
		{
			get { return insideColor; }
			set { insideColor = value; OnSetProp(SetPropFlag.Plot); }
		}

		public IBorderAdornment BorderObject
		{
			get { return borderObject; }
			set { borderObject = value; OnSetProp(SetPropFlag.Repaint); }
		}

		/// <summary>The number of series: series attributes exist for each.</summary>
		public int NSeries
		{
			get { return series.Length; }
			set
			{
				int old = series.Length;
				Array.Resize(ref series, Math.Max(value, 0));
				for (int i = old; i < series.Length; i++)
					series[i] = new SeriesAttributes(globalAttributes, i);
				OnSetProp(SetPropFlag.Data);
			}
		}

		public event GetTipEventHandler GetTip;
		public event AxisLabelEventHandler GetAxisLabel;
		public event PointLabelEventHandler GetPointLabel;
		public event AxisEventHandler UserScroll;
		public event CommandUIEventHandler InternalCommand;
		public event CommandUIEventHandler UserCommand;
		public event ChangedByUserEventHandler ChangedByUser;
		public event PointLabelEventHandler DataChangedByUser;
		public event PaintMarkerEventHandler PrePaintMarker;
		public event PaintMarkerEventHandler PaintMarker;
		public event EventHandler<ProcessUrlEventArgs> ProcessUrl;

		public void OpenData(COD channel, int nSeries, int nPoints)
		{
			if ((channel & COD.Values) != 0 && nSeries > NSeries)
				NSeries = nSeries;
			data.OpenData((ChannelFlags)channel, nSeries, nPoints);
		}

		public void CloseData(COD channel)
		{
			data.CloseData((ChannelFlags)channel);
		}

		/// <summary>
		/// The data bits clear the data; the other bits also drop the per-series settings and
		/// legends, which leaves the chart as a new one.
		/// </summary>
		public void ClearData(ClearDataFlag flags)
		{
			data.ClearData(flags);
			if ((flags & ~(ClearDataFlag)7) != 0)
			{
				series = new SeriesAttributes[0];
				NSeries = 1;
				serLeg.Clear();
				serKey.Clear();
			}
			OnSetProp(SetPropFlag.Data);
		}

		/// <summary>Repaints the chart; callers on other threads are marshalled to the UI thread.</summary>
		public new void Update()
		{
			if (!IsHandleCreated || IsDisposed)
				return;
			if (InvokeRequired)
				BeginInvoke(new MethodInvoker(Refresh));
			else
				Refresh();
		}

		internal SeriesAttributes GetSeries(int i)
		{
			if (i >= series.Length)
				NSeries = i + 1;
			return series[i];
		}

		/// <summary>Every property change ends here: the chart is painted again.</summary>
		internal void OnSetProp(SetPropFlag flags)
		{
			if (!IsHandleCreated || IsDisposed)
				return;
			if (InvokeRequired)
				BeginInvoke(new MethodInvoker(Invalidate));
			else
				Invalidate();
		}

		internal void InvalidateEdges(BorderEdges edges)
		{
			OnSetProp(SetPropFlag.Repaint);
		}

		internal void RecalcScale()
		{
			data.RecalcScaleRange();
			OnSetProp(SetPropFlag.Scale);
		}

		/// <summary>ChartData calls this when it has opened or closed data; flags tell what changed.</summary>
		internal void OnDataChanged(TextFlags flags)
		{
			OnSetProp(SetPropFlag.Data);
		}

		/// <summary>The series attributes 001 asks for, by series index.</summary>
		internal SeriesAttributes GetSerieAttributes(int nSeries, MultiFlag flags)
		{
			return GetSeries(Math.Max(nSeries, 0));
		}

		internal SeriesAttributes GetLocAttr(PaintMarkBase pms, int nSeries, MultiFlag flags)
		{
			return GetSerieAttributes(nSeries, flags);
		}

		internal SeriesAttributes GetSerieAttributes(PaintMarkBase pms, int nSeries, MultiFlag flags)
		{
			return GetSerieAttributes(nSeries, flags);
		}

		/// <summary>The value axis of a series.</summary>
		internal Axis GetAxis(PaintMarkBase pms, int nSeries)
		{
			object y = nSeries >= 0 && nSeries < series.Length ? series[nSeries].GetAttribute(AttributeCode.YAxis) : null;
			return y == null ? axisY : axes[(short)y];
		}

		internal IAxisBase GetMultiAxis(PaintMarkBase pms, int nSeries)
		{
			return GetAxis(pms, nSeries);
		}

		/// <summary>Whether the series differ in the attributes that flags names; this stand-in always answers no.</summary>
		internal bool IsMulti(PaintMarkBase pms, MultiFlag flags)
		{
			return false;
		}

		internal bool IsStacked3D(PaintMarkBase pms, MultiFlag flags)
		{
			return false;
		}

		internal bool E1(ChartTypeEx type)
		{
			return (rj & type) != 0;
		}

		internal bool IsType(ChartTypeEx type)
		{
			return (m_nChartType & type) != 0;
		}

		internal bool HasStyle(ChartStyle style)
		{
			return (m_nStyle & style) != 0;
		}

		internal Font ScaleFont(Font font)
		{
			return font ?? Font;
		}

		internal void OnGetTip(GetTipEventArgs e)
		{
			if (GetTip != null) GetTip(this, e);
		}

		internal void OnGetAxisLabel(AxisLabelEventArgs e)
		{
			if (GetAxisLabel != null) GetAxisLabel(this, e);
		}

		internal void OnGetPointLabel(PointLabelEventArgs e)
		{
			if (GetPointLabel != null) GetPointLabel(this, e);
		}

		internal void OnUserScroll(AxisEventArgs e)
		{
			if (UserScroll != null) UserScroll(this, e);
		}

		internal void OnInternalCommand(CommandUIEventArgs e)
		{
			if (InternalCommand != null) InternalCommand(this, e);
		}

		internal void OnUserCommand(CommandUIEventArgs e)
		{
			if (UserCommand != null) UserCommand(this, e);
		}

		internal void OnChangedByUser(ChangedByUserEventArgs e)
		{
			if (ChangedByUser != null) ChangedByUser(this, e);
		}

		internal void OnDataChangedByUser(PointLabelEventArgs e)
		{
			if (DataChangedByUser != null) DataChangedByUser(this, e);
		}

		internal void OnPrePaintMarker(PaintMarkerEventArgs e)
		{
			if (PrePaintMarker != null) PrePaintMarker(this, e);
		}

		internal void OnPaintMarker(PaintMarkerEventArgs e)
		{
			if (PaintMarker != null) PaintMarker(this, e);
		}

		internal void OnProcessUrl(string link, string text)
		{
			if (ProcessUrl != null) ProcessUrl(this, new ProcessUrlEventArgs(link, text));
		}

		/// <summary>No resources ship with this stand-in: a key stands for its own text.</summary>
		internal string LoadString(string key)
		{
			return key;
		}

		internal string GetResourceString(string key)
		{
			return key;
		}

		internal string GetString(string key)
		{
			return key;
		}

		internal string ExternLocalizeString(string text)
		{
			return text;
		}

		internal ResourceSet GetResourceSet(string name, Type type)
		{
			return resourceSet;
		}

		/// <summary>Saves or loads the series values as text, one series a line.</summary>
		internal void Export(FileFormat format, Stream stream)
		{
			StreamWriter w = new StreamWriter(stream);
			for (int s = 0; s < data.seriesCount; s++)
			{
				string[] row = new string[data.pointCount];
				for (int p = 0; p < row.Length; p++)
					row[p] = Value[s, p].ToString("R", CultureInfo.InvariantCulture);
				w.WriteLine(string.Join("\t", row));
			}
			w.Flush();
		}

		internal void Import(FileFormat format, Stream stream)
		{
			string[] lines = new StreamReader(stream).ReadToEnd().Split(new char[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
			int points = lines.Length == 0 ? 0 : lines[0].Trim().Split('\t').Length;
			OpenData(COD.Values, lines.Length, points);
			for (int s = 0; s < lines.Length; s++)
			{
				string[] row = lines[s].Trim().Split('\t');
				for (int p = 0; p < row.Length && p < points; p++)
					Value[s, p] = double.Parse(row[p], CultureInfo.InvariantCulture);
			}
			CloseData(COD.Values);
		}

		internal new void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
		}

		internal new void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
		}

		internal new void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
		}

		internal new void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
		}

		internal new void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
		}

		internal new void OnDoubleClick(EventArgs e)
		{
			base.OnDoubleClick(e);
		}

		IFrameAmbient IAdornmentHost.FrameAmbient
		{
			get { return null; }
		}

		/// <summary>The chart has no parts of its own to draw into a border's element slots.</summary>
		void IAdornmentHost.DrawElement(IGraphicsEx gx, AdornmentElement element, ref Rectangle r)
		{
		}

		void IAdornmentHost.OnAdornmentDirty(bool layout, bool repaint)
		{
			OnSetProp(SetPropFlag.Repaint);
		}
	}

	/// <summary>Chart.Series(i): the series' attributes, made on first use.</summary>
	public sealed class SeriesAttributesList
	{
		private readonly Chart chart;

		internal SeriesAttributesList(Chart chart)
		{
			this.chart = chart;
		}

		public SeriesAttributes this[int index]
		{
			get { return chart.GetSeries(index); }
		}
	}

	/// <summary>Chart.Point(i): the attributes of a point, shared by every series.</summary>
	public sealed class PointAttributesList
	{
		private readonly Chart chart;
		private readonly System.Collections.Hashtable items = new System.Collections.Hashtable();

		internal PointAttributesList(Chart chart)
		{
			this.chart = chart;
		}

		public PointAttributes this[int index]
		{
			get
			{
				PointAttributes pa = (PointAttributes)items[index];
				if (pa == null)
				{
					pa = new PointAttributes(chart);
					pa.PointIndex = index;
					items[index] = pa;
				}
				return pa;
			}
		}
	}
}
