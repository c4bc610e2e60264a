using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.Windows.Forms;
using SysaVo.ChartFX.Design;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>Listbox for use as a LeBox</summary>
	[ToolboxItem(false)]
	public sealed class LegendBox : LegendBoxBase
	{
		/// <summary>
		/// When true the box lists point (value) labels and scrolls; when false it lists series
		/// names and never scrolls.
		/// </summary>
		internal bool valuesMode;
		/// <summary>Creates a legend object listing the series names</summary>	
		public LegendBox() {}
		/// <summary>Creates a legend object listing the series or values names</summary>
		/// <param name="values">True to list values, false to list series</param>
		public LegendBox(bool values)
		{
			valuesMode = values;
		}

		protected override bool Scrolls 
		{
			get {return valuesMode;}
		}
		
		protected override int ScrollPos 
		{
			get {return valuesMode ? W4.m_nScrollPos : 0;}
		}

		protected override string LabelMask 
		{
			get {return W4.OwnerChart.GetString(valuesMode ? "LegMask.Values" : "LegMask.Series");}
		}

		protected override bool DrawMarkers
		{
			// Markers are drawn for series, or for values only when the type property's low bit is
			// set or the chart is a marker-area type, and in every case only while the Markers
			// flag is clear.
			get {return (!valuesMode || ((int)W4.m_dwTypeProp & 1) != 0 || W4.OwnerChart.globalAttributes.IsType(ChartType.MarkerArea)) && (VV & LegendBoxFlag.Markers) == 0;}
		}

		protected override PaintMarkBase BeginPaint(IGraphicsEx gx)
		{
			SeriesPainter pms = new SeriesPainter(W4.OwnerChart, false, true);
			pms.m_gx = gx;
			// The painter is handed back to the base class, which must pass it to EndPaint so it
			// is ended and restored.
			pms.BeginPaint(false);
			return pms;
		}

		protected override void EndPaint(PaintMarkBase pms)
		{
			pms.EndPaint();
			pms.Restore();
		}

		protected override bool IsInverted(PaintMarkBase pms)
		{
			// Only a stacked series list with VO equal to 1 is inverted by default; the Inverted
			// flag then toggles that default, so it un-inverts stacked series and inverts
			// everything else.
			bool invert = (!valuesMode && (int)pms.m_attributesThis.m_nStacked != 0 && VO == 1);
			invert = invert && ((int)VV & (int)LegendBoxFlag.Inverted) == 0 || !invert && ((int)VV & (int)LegendBoxFlag.Inverted) != 0;
			return invert;
		}

		protected override bool SkipLabel(PaintMarkBase pms, int item, string text)
		{
			// A series hidden through per-series visibility gets no row, and when bit 2 of the
			// flags is set an empty label is skipped as well.
			return !valuesMode && pms.IsMulti(MultiFlag.Visibility) && !W4.OwnerChart.GetSerieAttributes(item, MultiFlag.Visibility).Visible || 
				   ((int)VV & 2) != 0 && text.Length == 0;
		}

		protected override void SelectItem(PaintMarkBase pms, int item)
		{
			if (!valuesMode)
			{
				pms.m_nCurSer = item;
				pms.SelectSeries(item);
			}
			else
			{
				pms.m_nCurVal = item;
				pms.SelectPoint(0, item);
			}

			// The marker size is written before SelectObjects so the pens and brushes it builds
			// match the legend marker size rather than the series' own.
			pms.m_attributesThis.m_nMarkerSize = (short)VU;
			pms.SelectObjects();
		}

		protected override void DrawMarker(PaintMarkBase pms, int x, int y, int height)
		{
			pms.DrawMarkerAsLegend(x, y, VU, 0, true);
		}

		protected override void InitLabelList()
		{
			if (valuesMode)
			{
				W1 = W4.OwnerChart.AxisX.Labels;
				W2 = W4.OwnerChart.AxisX.KeyLabels;
			}
			else
			{
				W1 = W4.OwnerChart.te;
				W2 = W4.OwnerChart.tf;
			}

			// A missing label source is replaced with an empty list so later Count and indexer
			// calls never meet null.
			if (W1 == null)
				W1 = LabelList.GetEmpty();
			if (W2 == null)
				W2 = LabelList.GetEmpty();
		}

		protected override int GetNumItems(out int visibleItems)
		{
			int cntItems = W1.Count;
			if (valuesMode)
			{
				// For values the count is capped at the number of points; with no labels at all it
				// falls back to the full point count so unlabeled points still get rows.
				cntItems = Math.Min(cntItems, W4.m_nNumMark);
				if (cntItems == 0)
					cntItems = W4.m_nNumMark;
			}
			else if (cntItems == 0)
				cntItems = W4.OwnerChart.data.Series;

			if (((int)VV & (int)LegendBoxFlag.HideEmpty) != 0)
				visibleItems = Math.Min(cntItems, W1.UsedCount);
			else
				visibleItems = cntItems;

			if (!valuesMode && W4.OwnerChart.IsMulti(null, MultiFlag.Visibility))
				visibleItems = Math.Min(visibleItems, W4.m_nVisibleSeries);

			return cntItems;
		}
	}


	/// <summary>Represents a single item of a UserLegendBoxCollection</summary>
	public sealed class UserLegendBoxItem : MarshalByRefObject, IPersistable, IDisposable
	{
		private Color m_color;
		private Color m_alternateColor;
		private System.Drawing.Drawing2D.HatchStyle m_pattern;
		private Line m_line;
		private BorderEffect m_borderEffect;
		private MarkerShape m_shape;
		private LabelList labels;
		private LabelList labelsKey;
		private int m_nPos;
		internal Image image;

		/// <summary>Creates a UserLegendBoxItem</summary>
		public UserLegendBoxItem()
		{
			m_shape = MarkerShape.Automatic;
			m_borderEffect = BorderEffect.ThreeD;
			m_line = new Line();
			// A hatch style of -1 means no pattern, so the marker is filled solid; it is also the
			// serialization default.
			m_pattern = (System.Drawing.Drawing2D.HatchStyle)(-1);
		}

		internal UserLegendBoxItem(int nPos, LabelList label, LabelList labelKey):this()
		{
			Bind(nPos, label, labelKey);
		}

		void IDisposable.Dispose()
		{
			DrawHelpers.Discard(image);
		}

		internal void Bind(int nPos, LabelList label, LabelList labelKey)
		{
			m_nPos = nPos;
			labels = label;
			labelsKey = labelKey;
		}

		void IPersistable.Serialize(bool bStoring, IPersistBase pa)
		{
			pa.Serialize("Color", ref m_color, Color.Empty);
			// Older files hold only a border colour, while newer ones hold a full Line plus its 3D
			// effect.
			if (pa.FileVersion < (int)FileFormat.CFX5)
				pa.Serialize("BorderColor", ref m_line.LineSettings.Color, Color.Empty);
			else
			{
				m_line = (Line)pa.Serialize("Border", m_line, "Line", ObjFlags.None);
				m_borderEffect = (BorderEffect)pa.Serialize("BorderEffect", m_borderEffect, BorderEffect.ThreeD);
			}
			m_shape = (MarkerShape)pa.Serialize("MarkerShape", m_shape, MarkerShape.Automatic);
			pa.Serialize("Picture", ref image, ObjFlags.None);
			
			// The alternate colour and the pattern exist only from CFX504 on, so older files keep
			// the constructor defaults.
			if (pa.FileVersion >= (int)FileFormat.CFX504)
			{
				pa.Serialize("AlternateColor", ref m_alternateColor, Color.Empty);
				m_pattern = (System.Drawing.Drawing2D.HatchStyle)pa.Serialize("Pattern", m_pattern, (System.Drawing.Drawing2D.HatchStyle)(-1));
			}
		}

		/// <summary>Gets/sets the color to use for the specified user legend conotation</summary>
		public Color Color 
		{
			get {return m_color;}
			set {m_color = value;}
		}

		/// <summary>Specifies the shape to use for the legend mark</summary>		
		public MarkerShape MarkerShape
		{
			get {return m_shape;}
			set {m_shape = value;}
		}

		/// <summary>Gets/sets the border to use for a legend item</summary>
		public Line Border
		{
			get {return m_line;}
			set {m_line = value;}
		}
		
		/// <summary>Gets/sets the border color to use for the specified user legend conotation</summary>
		[ObsoleteAttribute("Use Border.Color instead"), EditorBrowsable(EditorBrowsableState.Advanced)]
		public Color BorderColor 
		{
			get {return m_line.Color;}
			set {m_line.Color = value;}
		}

		/// <summary>Gets/sets the border 3D effect to use for a legend item</summary>
		public BorderEffect BorderEffect 
		{
			get {return m_borderEffect;}
			set {m_borderEffect = value;}
		}

		/// <summary>Gets/sets the label to display for this legend item</summary>		
		public string Label 
		{
			// Label and KeyLabel read the shared lists at this item's position, so an item must be
			// bound before use.
			get { return labels[m_nPos]; }
			set { labels[m_nPos] = value; }
		}
		
		/// <summary>Gets/sets the label to rdisplay in the internal key legend for this legend item</summary>		
		public string KeyLabel
		{
			get { return labelsKey[m_nPos]; }
			set { labelsKey[m_nPos] = value; }
		}

		/// <summary>Gets/sets the picture to use in place of the marker shape</summary>
		public Image Picture
		{
			get {return image;}
			set 
			{
				// The previous picture is discarded when replaced, so an image assigned here
				// belongs to the item afterwards.
				DrawHelpers.Discard(image);
				image = value;
			}
		}

		/// <summary>Gets/sets the alternate color to use for gradient fills</summary>
		public Color AlternateColor 
		{
			get {return m_alternateColor;}
			set {m_alternateColor = value;}
		}

		/// <summary>Gets/sets the hatch style to use for the specified user legend conotation</summary>
		public System.Drawing.Drawing2D.HatchStyle Pattern 
		{
			get {return m_pattern;}
			set {m_pattern = value;}
		}
	}

	/// <summary>Stores UserLegendBoxItem collection data</summary>
	public sealed class UserLegendBoxItemCollection : System.Collections.CollectionBase
	{
		internal LabelList labelSource;
		internal LabelList keyLabelSource;

		internal void DisposeItems()
		{
			foreach (UserLegendBoxItem item in List)
			{
				IDisposable disposable = item;
				if (disposable != null)
					disposable.Dispose();
			}
		}

		private void Expand(int index)
		{
			// Creates every item from the current Count up to index, each bound to its own
			// position in the shared label lists.
			for (int i = Count, cn = index + 1; i < cn; i++)
			{
				UserLegendBoxItem item = new UserLegendBoxItem(i, labelSource, keyLabelSource);
				List.Add(item);
			}
		}

		/// <summary>Gets UserLegendBoxItem element at the specified index</summary>
		/// <param name="index">The zero-based index of the element to get</param>
		public UserLegendBoxItem this[int index]
		{
			// Reading past the end grows the collection rather than throwing, so a plain read can
			// add items.
			get
			{
				Expand(index);
				return (UserLegendBoxItem) List[index];
			}
		}
	
		/// <summary>Copies the whole UserLegendBoxItemCollection to a compatible one-dimensional UserLegendBoxItem array object, beginning at the specified index</summary>
		/// <param name="items">The one-dimensional UserLegendBoxItem array that is the destination of the elements copied from UserLegendBoxItemCollection</param>
		/// <param name="index">The zero-based index at which copying begins</param>		
		public void CopyTo(UserLegendBoxItem[] items, int index) 
		{
			((System.Collections.ICollection)List).CopyTo(items, index);
		}

		/// <summary>Adds an item to the end of the UserLegendBoxItemCollection</summary>
		/// <param name="item">The UserLegendBoxItem to be added to the end of the UserLegendBoxItemCollection</param>
		/// <returns>None</returns>
		public    void Add(UserLegendBoxItem item)                     { List.Add(item); }

		/// <summary>Inserts an element into the UserLegendBoxItemCollection at the specified index</summary>
		/// <param name="index">The zero-based index at which item should be inserted</param>
		/// <param name="item">The UserLegendBoxItem to insert</param>
		/// <returns>None</returns>
		public    void Insert(int index, UserLegendBoxItem item)    { List.Insert(index, item); }

		/// <summary>Returns the index of a specified UserLegendBoxItem in the UserLegendBoxItemCollection</summary>
		/// <param name="item">The UserLegendBoxItem for which to search</param>
		/// <returns>The index of a specified UserLegendBoxItem in the UserLegendBoxItemCollection</returns>
		public    int  IndexOf(UserLegendBoxItem item)          { return List.IndexOf(item); }

		/// <summary>Determines whether a UserLegendBoxItem is in the UserLegendBoxItemCollection</summary>
		/// <param name="item">The UserLegendBoxItem to locate in the UserLegendBoxItemCollection</param>
		/// <returns>true if item is found in the UserLegendBoxItemCollection; otherwise, false</returns>
		public    bool Contains(UserLegendBoxItem item)         { return List.Contains(item); }

		/// <summary>Removes a member from the UserLegendBoxItemCollection</summary>
		/// <param name="item">The UserLegendBoxItem to remove from the UserLegendBoxItemCollection</param>
		/// <returns>None</returns>
		public    void Remove(UserLegendBoxItem item)             { List.Remove(item); }
	}

	/// <summary>UserLegendBox listing one item per arbitrary conotation using arbitrary color</summary>
	[ToolboxItem(false)]
	public sealed class UserLegendBox : LegendBoxBase, IPersistable, IRequiresDisplayInfo
	{
		private bool m_showMarkers;
		private IGraphicsEx m_gx;
		private UserLegendBoxItemCollection m_items;
		private int nLegendNum;
		private bool m_continuous;
		internal double tickStep;
		private bool m_autoContourLabels;

		internal UserLegendBox()
		{
			m_showMarkers = true;
		}

		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo di)
		{
			W4 = (ChartDisplayInfo) di;
			
			if (W1 != null)
				((IRequiresDisplayInfo)W1).SetDisplayInfo(W4);
			if (W2 != null)
				((IRequiresDisplayInfo)W2).SetDisplayInfo(W4);
		}

		void IPersistable.Serialize(bool bStoring, IPersistBase pa)
		{
			// On load the label lists are built first, so items deserialized below can be rebound
			// to them.
			kc(bStoring, pa);
			if (!bStoring)
				InitLabelList();

			pa.Serialize("ShowMarkers", ref m_showMarkers, true);
			pa.Serialize("AutoContourLabels", ref m_autoContourLabels, false);
			m_items = (UserLegendBoxItemCollection)pa.Serialize("Items", m_items, "UserLegendBoxItemCollection", ObjFlags.CanNull);
			if (m_items != null)
			{
				W1 = (LabelList)pa.Serialize("Labels", W1, "LabelList", ObjFlags.CanNull);
				W2 = (LabelList)pa.Serialize("LabelsKey", W2, "LabelList", ObjFlags.CanNull);
				if (!bStoring)
				{
					// Loaded items are rebound in order, so item i reads label i of the loaded
					// lists.
					int i = 0;
					m_items.labelSource = this.W1;
					m_items.keyLabelSource = this.W2;
					foreach (UserLegendBoxItem item in m_items)
						item.Bind(i++, W1, W2);
				}
			}
		}

		/// <summary>Dispose of this UserLegendBox</summary>
		protected override void Dispose(bool disposing)
		{
			if (m_items != null)
				m_items.DisposeItems();
			base.Dispose(disposing);
		}

		protected override bool Scrolls 
		{
			get {return false;}
		}
		
		protected override int ScrollPos 
		{
			get {return 0;}
		}

		protected override string LabelMask 
		{
			get {return string.Empty;}
		}

		protected override bool DrawMarkers
		{
			get {return m_showMarkers;}
		}

		protected override PaintMarkBase BeginPaint(IGraphicsEx gx)
		{
			m_gx = gx;
			return null;
		}

		protected override void EndPaint(PaintMarkBase pms)	{}

		protected override bool IsInverted(PaintMarkBase pms)
		{
			return ((int)VV & (int)LegendBoxFlag.Inverted) != 0;
		}

		protected override bool SkipLabel(PaintMarkBase pms, int item, string text)
		{
			return ((int)VV & 2) != 0 && text.Length == 0;
		}

		protected override void SelectItem(PaintMarkBase pms, int item)
		{
			nLegendNum = item;
		}

		protected override void DrawMarker(PaintMarkBase pms, int x, int y, int height)
		{
			Pen pen, penHigh;
			Brush brush;
			UserLegendBoxItem item = m_items[nLegendNum];

			MarkerShape shape = item.MarkerShape;
			if (shape == MarkerShape.None) // do not show
				return;

			Color color = item.Color;
			BorderEffect borderEffect = item.BorderEffect;
			Color clrBorder;
			if (borderEffect != BorderEffect.None)
				clrBorder = DrawHelpers.GetBorderColor(borderEffect, color);
			else 
				clrBorder = Color.Empty;

			pen = item.Border.CreatePen(clrBorder);
			if (item.Pattern != (System.Drawing.Drawing2D.HatchStyle)(-1))
				brush = new System.Drawing.Drawing2D.HatchBrush(item.Pattern, color, item.AlternateColor);
			else
				brush = new SolidBrush(color);

			// Only a raised border gets a white highlight edge; other effects reuse the border
			// pen.
			penHigh = borderEffect == BorderEffect.Raised? Pens.White : pen;

			// In continuous mode the marker takes the full row height so the colour bands touch
			// and form a scale.
			SeriesPainter.DrawLegendShape(m_gx, shape, x, y, VU, Continuous ? height : 0, null, brush, pen, penHigh, null, false, item.image);
			
			// The pen and brush are created per marker, so they are disposed here.
			pen.Dispose();
			brush.Dispose();
		}

		/// <summary>
		/// Builds one "min - max" row per step of the axis, with colours blended from the first
		/// series colour toward its alternate colour.
		/// </summary>
		void SetAutoNumericLabels()
		{
			double dInterval, dValue;
			System.Text.StringBuilder sb;
			string s;
			int nCnt, n, nMaxLen;
			ColorBlender cb;
			SeriesAttributes sa;
			Color cStart, cEnd, c1, cBright, c3, cDark;

			Axis my = W4.OwnerChart.AxisY;
			m_items.Clear();
			W1.Clear();
			W2.Clear();

			Continuous = true;
			Flags |= LegendBoxFlag.Inverted;

			dInterval = Math.Abs(my.MinorStepSize);
			// With no minor step the range is split into ten; for example, 0 to 50 gives a step of
			// 5 and ten rows.
			if (dInterval <= 0)
				dInterval = Math.Abs((my.BaseMax - my.BaseMin) / 10);
			// tickStep stores the unsigned step, which InitLabelList compares against to avoid
			// rebuilding.
			tickStep = dInterval;

			if (my.BaseMin > my.BaseMax)
				dInterval = -dInterval;

			nCnt = (int)Math.Ceiling((my.BaseMax - my.BaseMin) / dInterval);

			sa = W4.OwnerChart.GetSerieAttributes(0, MultiFlag.SeriesColor | MultiFlag.SeriesColorSet);
			cStart = sa.Color;
			cEnd = sa.AlternateColor;
			if (cEnd == Color.Empty)
			{
				DrawHelpers.GetBevelColors(cStart, out c1, out cBright, out c3, out cDark);
				// With no alternate colour the blend runs toward a brighter bevel shade for dark
				// starts and a darker one for light starts.
				cEnd = cStart.GetBrightness() >= 0.5f ? cBright : cDark;
			}
			cb = new ColorBlender(cStart, cEnd, nCnt);
			cb.StartBlending();

			ValueFormat vf = my.SelectValueFormat(true);

			sb = new System.Text.StringBuilder();
			nMaxLen = Math.Max(vf.FormatNumber(my.BaseMax).Length, vf.FormatNumber(my.BaseMin).Length);
			dValue = my.BaseMin;
			for (n = 0; n < nCnt; ++n)
			{
				sb.Length = 0;
				s = vf.FormatNumber(dValue);
				// Both ends are padded to the widest formatted limit so the dashes line up, e.g. "
				// 5 - 10".
				s = s.PadLeft(nMaxLen, ' ');
				sb.Append(s);
				sb.Append(" - ");
				s = vf.FormatNumber(dValue + dInterval);
				s = s.PadLeft(nMaxLen, ' ');
				sb.Append(s);
				m_items[n].Label = sb.ToString();
				m_items[n].Color = cb.NextColor();
				dValue += dInterval;
			}
		}

		/// <summary>Resets internal label list</summary>
		protected override void InitLabelList()
		{
			if (m_items == null)
			{
				m_items = new UserLegendBoxItemCollection();
				W1 = m_items.labelSource = new LabelList(W4);
				W2 = m_items.keyLabelSource = new LabelList(W4);
			}

			// Labels are rebuilt only when the step has changed; SizeToFit resets tickStep to 0 to
			// force a rebuild.
			if (m_autoContourLabels && Math.Abs(W4.OwnerChart.AxisY.StepSize) != tickStep)
			{
				ChartTypeEx dwType = W4.OwnerChart.rj;
				// Contour labels are switched on only while labels are generated, and the chart's
				// previous type bits are restored afterward.
				W4.OwnerChart.rj |= ChartTypeEx.ContourLabels;
				SetAutoNumericLabels();
				W4.OwnerChart.rj = dwType;
			}
		}

		/// <summary>Returns the number of items</summary>
		/// <param name="visibleItems">visible items</param>
		/// <returns>the number of items</returns>
		protected override int GetNumItems(out int visibleItems)
		{
			return visibleItems = m_items.Count;
		}

		/// <summary>Calculates the legend box size</summary>
		public override void SizeToFit()
		{
			// Zeroing the cached step makes the next InitLabelList rebuild the automatic contour
			// labels.
			this.tickStep = 0;
			base.SizeToFit();
		}

		/// <summary>Indicates if this legendbox shows nothing at all</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EldevexDescription("UserLegendBox.IsEmpty")]
		[System.ComponentModel.DefaultValue(true)]
		public bool IsEmpty
		{
			get {return !m_autoContourLabels && (m_items == null || m_items.Count == 0);}
			// The setter does nothing; IsEmpty is computed.
			set {}
		}

		/// <summary>Determines when markers are shown next to the legend texts</summary>
		[System.ComponentModel.DefaultValue(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EldevexDescription("UserLegendBox.ShowMarkers")]
		public bool ShowMarkers
		{
			get {return m_showMarkers;}
			set {m_showMarkers = value;}
		}
		
		/// <summary>Gets the items in this UserLegendBox</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EldevexDescription("UserLegendBox.Item")]
		[Browsable(false)]
		public UserLegendBoxItemCollection Item 
		{
			get
			{
				// Reading the items also sets up the collection and may regenerate the automatic
				// contour labels.
				InitLabelList();
				return m_items;
			}
		}

		/// <summary>Determines if the legend should be drawn as a continuous scale or having a line break after each item</summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[EldevexDescription("UserLegendBox.Continuous")]
		[System.ComponentModel.DefaultValue(false)]
		public bool Continuous 
		{
			get {return m_continuous;}
			set {m_continuous = value;}
		}

		/// <summary>Specifies if for contour chart type labels should be calculated from the axis.</summary>
		[EldevexDescription("UserLegendBox.AutoContourLabels")]
		[System.ComponentModel.DefaultValue(false)] 
		public bool AutoContourLabels 
		{
			get {return m_autoContourLabels;}
			set 
			{
				m_autoContourLabels = value;
				// SizeToFit resets the cached step, so turning this on rebuilds the labels at
				// once.
				SizeToFit();
			}
		}

		/// <summary>Clears this legend box</summary>
		public void Clear()
		{
			if (m_items != null)
			{
				m_items.Clear();
				m_items = null;
			}
			if (W1 != null)
			{
				W1.Clear();
				W1 = null;
			}
			if (W2 != null)
			{
				W2.Clear();
				W2 = null;
			}
		}
	}
}
