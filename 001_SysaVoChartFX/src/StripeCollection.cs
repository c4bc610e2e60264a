using System;
using System.ComponentModel;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX
{
	/// <summary>
	/// Represents a collection of Stripe objects.
	/// </summary>
	public sealed class StripeCollection : DisplayBaseCollection {
		protected override IRequiresDisplayInfo NewItem() {
			return new Stripe();
		}
		internal void PaintAll(SeriesPainter ca, IGraphicsEx graph) {
			foreach(Stripe strp in List) {
				strp.DrawStripe(ca, graph, true);
			}
		}
		internal IUIObject FindHit(SeriesPainter ca, IGraphicsEx graph) {
			foreach(Stripe strp in List) {
				strp.DrawStripe(ca, graph, true);
				if(ca.DetectCheck())
					return strp;
			}
			return null;
		}
		/// <summary>
		/// Gets a reference to the Stripe object specified by index into this collection.
		/// </summary>
		/// <value>
		/// A reference to a Stripe instance corresponding to the specified index into the collection.
		/// </value>
		/// <param name="n">Zero based index into this collection.</param>
		public Stripe this[int n] { get { FillTo(n); return (Stripe)List[n]; } }

		/// <summary>
		/// Adds an array of Stripe items to this collection.
		/// </summary>
		/// <param name="items">An array valued parameter whose items are added to this collection.</param>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public void AddRange(Stripe[] items) { AddItems(items); }
		/// <summary>
		/// Adds a Stripe instance to this collection.
		/// </summary>
		/// <param name="stripe">This parameter is added to this collection.</param>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public void Add(Stripe stripe) {
			Stripe[] items = new Stripe[1];
			items[0] = stripe;
			this.AddRange(items);
		}

		/// <summary>
		/// Copies a complete instance of this collection to an array of Stripe's (items) beginning at index (index).
		/// </summary>
		/// <param name="items">A Stripe array value parameter that receives this collection.</param>
		/// <param name="index">A zero-based index parameter specifying the starting index in the array.</param>
		public void CopyTo(Stripe[] items, int index) { this.List.CopyTo(items, index); }

		/// <summary>
		/// Gets the index of the specified Stripe instance in this collection.
		/// </summary>
		/// <param name="stripe">A reference to the Stripe instance to locate in this collection.</param>
		/// <returns>Returns a zero based index of the specified stripe instance into this collection.</returns>
		public int IndexOf(Stripe stripe) { return base.IndexOf(stripe); }
	}

	/// <summary>
	/// The Stripe class provides stripe support.
	/// </summary>
	[DefaultPropertyAttribute("From")]
	[TypeConverter("SysaVo.ChartFX.Designer.InstanceDescriptorConverter,ChartFX.Designer")]
	public sealed class Stripe : MarshalByRefObject, IPersistable, IRequiresDisplayInfo, IUIObject, IPositionable, IDisposable {
		internal System.Drawing.Color StoredColor;
		internal double FromValue;
		internal double ToValue;
		internal AxisBase AxisRef;
		internal int AxisIndex;
		string _sURL;
		bool _bVisible;
		int _iPosition;
		bool _bPostBack;
		internal ChartDisplayInfo DisplayInfo;
		/// <summary>
		/// The constructor for the Stripe class.
		/// </summary>
		public Stripe() {
			FromValue = ToValue = 0;
			_bVisible = true;
			_bPostBack = false;
		}

		void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo capi) {
			DisplayInfo = (ChartDisplayInfo)capi;
			if (_sURL != null)
				DisplayInfo.OwnerChart.rz |= ElementFlags.HTTP_URL;
			AxisRef = DisplayInfo.OwnerChart.Axes[AxisIndex];
		}

		void System.IDisposable.Dispose() {

		}

		void IPersistable.Serialize(bool bSave, IPersistBase ipb) {
			ipb.Serialize("Color", ref StoredColor, System.Drawing.Color.Empty);
			ipb.Serialize("To", ref ToValue, 0d);
			ipb.Serialize("From", ref FromValue, 0d);
			ipb.Serialize("Postback", ref _bPostBack, false);
			ipb.Serialize("Axis", ref AxisIndex, 0);
            if (ipb.FileVersion >= 9)
                ipb.Serialize("URL", ref _sURL, null);
        }

		int IPositionable.Position { set { _iPosition = value; } }

		string IUIObject.GetString(UIString eString) {
			switch (eString) {
				case UIString.MainName:
					return null;
				case UIString.URL:
					return _sURL;
			}
			return null;
		}

		System.Drawing.Color IUIObject.GetColor(UIColor eName) {
			switch (eName) {
				case UIColor.Bg:
					return Color;
			}
			return System.Drawing.Color.Empty;
		}

		void IUIObject.OnCommandEvent(object sender, CommandsEventArgs e) {
			switch ((CommandID)e.nID) {
				case CommandID.Stripe: {
					Color = System.Drawing.Color.FromArgb(Color.A, DisplayInfo.OwnerChart.chartColors.alb[e.nID2]);
					break;
				}
				default:
					e.bContinue = true;
					break;
			}
		}

		int IUIObject.GetCommandMenu(object sender, int x, int y) {
			return (int)ContextMenus.Stripe;
		}

		HitType IUIObject.HitType { get { return HitType.Stripe; } }
		bool IUIObject.MouseTrack(int x, int y) { return false; }

		internal void DrawStripe(SeriesPainter ca, IGraphicsEx graph, bool bDraw) {
			Point3D[]	pa3d1 = new Point3D[4];
			Point3D[]	pa3d2 = new Point3D[4];
			if (!_bVisible)
				return;
			System.Drawing.Brush sb;
			object og;
			if (bDraw) {
				og = null;
				graph.CurrentObject = this;
			}
			else {
				og = graph.CurrentObject;
				graph.CurrentObject = null;
			}
			System.Drawing.Color clr = ca.IsTypeEx(ChartTypeEx.ProfessionalStyling) ? System.Drawing.Color.LightGray : Color;
			sb = new System.Drawing.SolidBrush(clr);
			ca.m_px3D.SelectColor(graph, sb, clr, BorderEffect.None);
			bool bFloor = ca.IsType(ChartType.Spectrum);
			if (AxisRef.IsHorizontal()) {
				pa3d1[0].y = pa3d1[1].y = DisplayInfo.m_rcChart.top;
				pa3d1[2].y = pa3d1[3].y = DisplayInfo.m_rcChart.bottom;
				pa3d1[0].z = pa3d1[1].z = pa3d1[2].z = pa3d1[3].z = DisplayInfo.m_zWall;
				pa3d2[0].y = pa3d2[1].y = pa3d2[2].y = pa3d2[3].y = DisplayInfo.m_rcChart.bottom;
				pa3d2[0].z = pa3d2[1].z = 0;
				pa3d2[2].z = pa3d2[3].z = DisplayInfo.m_zMax;
				int i1 = AxisRef.ValueToPixel(FromValue) + 1;
				int i2 = AxisRef.ValueToPixel(ToValue);
				i1 = DrawHelpers.Clamp(i1, DisplayInfo.m_rcChart.left, DisplayInfo.m_rcChart.right);
				i2 = DrawHelpers.Clamp(i2, DisplayInfo.m_rcChart.left, DisplayInfo.m_rcChart.right);
				pa3d2[0].x = pa3d2[3].x = pa3d1[0].x = pa3d1[3].x = i1;
				pa3d2[1].x = pa3d2[2].x = pa3d1[1].x = pa3d1[2].x = i2;
				bFloor = bFloor && DisplayInfo.m_bFloor;
			}
			else {
				pa3d1[0].x = pa3d1[3].x = DisplayInfo.m_rcChart.left;
				pa3d1[1].x = pa3d1[2].x = DisplayInfo.m_rcChart.right;
				pa3d1[0].z = pa3d1[1].z = pa3d1[2].z = pa3d1[3].z = DisplayInfo.m_zWall;
				pa3d2[0].x = pa3d2[1].x = pa3d2[2].x = pa3d2[3].x = DisplayInfo.m_xWall;
				pa3d2[1].z = pa3d2[2].z = 0;
				pa3d2[0].z = pa3d2[3].z = DisplayInfo.m_zMax;
				int i1 = AxisRef.ValueToPixel(ToValue);
				int i2 = AxisRef.ValueToPixel(FromValue) - 1;
				i1 = DrawHelpers.Clamp(i1, DisplayInfo.m_rcChart.top, DisplayInfo.m_rcChart.bottom);
				i2 = DrawHelpers.Clamp(i2, DisplayInfo.m_rcChart.top, DisplayInfo.m_rcChart.bottom);
				pa3d2[0].y = pa3d2[1].y = pa3d1[0].y = pa3d1[1].y = i1;
				pa3d2[2].y = pa3d2[3].y = pa3d1[2].y = pa3d1[3].y = i2;
			}
			ca.m_px3D.Plane(graph, pa3d1, 4, sb, null);
			if (bFloor) {
				ca.m_px3D.Plane(graph, pa3d2, 4, sb, null);
			}
			sb.Dispose();
			graph.CurrentObject = og;
		}

		void Changed() {
			if (DisplayInfo != null)
				DisplayInfo.NotifySetProp(SetPropFlag.STRIPE);
		}
		
		/// <summary>
		/// Represents the starting value of the stripe.
		/// </summary>
		[DefaultValueAttribute(0.0)]     
		public double From { get { return FromValue; } set { FromValue = value; Changed(); } }

		/// <summary>
		/// Represents the ending value of the stripe.
		/// </summary>
		[DefaultValueAttribute(0.0)]     
		public double To { get { return ToValue; } set { ToValue = value; Changed(); } }

		/// <summary>
		/// Represents the color of the stripe.
		/// </summary>
		public System.Drawing.Color Color { get { return DisplayInfo != null ? DisplayInfo.GetElementColor(ElementColor.Stripe, StoredColor) : StoredColor; } set { StoredColor = value; Changed(); } }

		/// <summary>
		/// Represents the axis the stripe belongs to.
		/// </summary>
		[DefaultValueAttribute(AxisItem.XAxis)]     
		public AxisItem Axis { get { return (AxisItem)AxisIndex; } set { AxisIndex = (int)value;
			if (DisplayInfo != null) {
				SysaVo.ChartFX.Axis ax = DisplayInfo.OwnerChart.Axes.GetOrCreateAxis((int)value);
				if (ax != null) {
					AxisRef = ax;
					Changed();
				}
			}
		} }

        [DefaultValueAttribute(null)]
		public string URL { get { return _sURL; } set { 
			if (DisplayInfo != null)
				DisplayInfo.OwnerChart.rz |= ElementFlags.HTTP_URL;
			_sURL = value; } }

		/// <summary>
		/// Determines if the stripe is visible or not.
		/// </summary>
		[Browsable(false)] 
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool Visible { get { return _bVisible; } set { _bVisible = value; Changed(); } }

		/// <summary>
		/// Provides a string representation of the stripe for use in the UI.
		/// </summary>
		/// <returns>Returns a string representation of the stripes start and finish values.</returns>
		public override string ToString() { return String.Format(System.Globalization.CultureInfo.CurrentCulture, "From {0} To {1}", FromValue, ToValue); }

		/// <summary>
		/// Determines if the Color property should be serialized.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public bool ShouldSerializeColor() { return StoredColor != System.Drawing.Color.Empty; }
    }
}
