/*
 * Holds the settings of one chart series and falls back to the chart-wide defaults on the owning
 * series set (Globals) whenever the series has no value of its own in its attribute store. A
 * series made with the public constructor has index -1 and no owner, so its legend, gallery and Y
 * axis stay in the store until SetDisplayInfo moves them into the chart. A gallery change caches
 * the gallery type, its properties and the required series count, and GalleryProperties,
 * GalleryType and GetRequiredSeriesCount read these caches. Setters store the value and then call
 * NotifyPropertySet with flags naming the chart parts to redo.
 */
using System;
using System.ComponentModel;
using System.Security;
using System.Drawing;
using System.Drawing.Drawing2D;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.UI;

namespace SysaVo.ChartFX {
    [TypeConverter("SysaVo.ChartFX.Designer.InstanceDescriptorConverter,ChartFX.Designer")]
    public class SeriesAttributes : PointAttributes, IPersistable, IRequiresDisplayInfo, IPositionable
    {
        /// <summary>
        /// Index -1 marks a series not yet placed in a set; ToString reports such a series as "New
        /// Series".
        /// </summary>
        public SeriesAttributes() {
            SeriesIndex = -1;
        }

        /// <summary>
        /// globalAttributes supplies the defaults that unset properties fall back to, and nCurr is
        /// the series' position within that set.
        /// </summary>
        internal SeriesAttributes(ChartSeriesSet globalAttributes, int nCurr) : base(globalAttributes) {
            SeriesIndex = nCurr;
        }

        /// <summary>
        /// Runs once display info is available: after the base setup, values kept while detached
        /// are pushed into the chart so the getters' owner-based paths see them.
        /// </summary>
        void IRequiresDisplayInfo.SetDisplayInfo(IDisplayInfo idi)
        {
            base.ApplyDisplayInfo(idi);
            if (Attributes != null)
            {
                object val = Attributes[AttributeCode.SeriesLegend];
                if (val != null)
                {
                    // With an owner present, the Legend setter writes into the chart's legend
                    // list. The stored copy is then removed so the text is kept in only one place.
                    Legend = (string)val;
                    Attributes.Remove(AttributeCode.SeriesLegend);
                }
                val = GetAttribute(AttributeCode.Gallery);
                if (val != null)
                    ApplyGallery((Gallery)val, (int)val, null, null, this);
                val = GetAttribute(AttributeCode.YAxis);
                if (val != null)
                {
                    // An axis's Index goes up by one for each series placed on it, and the YAxis
                    // setter moves that count from the old axis to the new one. YAxis.Left is
                    // never stored, so it is never counted here.
                    Axis theAxis = Globals.ChartReference.Axes.Find((short)val);
                    if (theAxis != null)
                        theAxis.Index++;
                }
            }
        }

        int IPositionable.Position {
            set
            {
                // Set by the containing collection when the series is placed; there is no getter.
                SeriesIndex = value;
            }
        }

        /// <summary>
        /// Falls back to the series set's properties until ApplyGallery has run for this series.
        /// </summary>
        internal GalleryProp GalleryProperties
        {
            get
            {
                if (m_galleryType != null)
                    return m_propSet;
                else
                    return Globals.m_dwTypeProp;
            }
        }

        [EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public IGalleryType GalleryType {
            get {
                if (m_galleryType != null)
                    return m_galleryType;
                else
                    return Globals.m_pGalleryType;
            }
        }

        internal IGalleryTypeEx ActiveGalleryTypeEx
        {
            get {
                if (m_galleryTypeEx != null)
                    return m_galleryTypeEx;
                else
                    return Globals.m_pGalleryTypeEx;
            }
        }

        internal int GalleryIndex
        {
            get {
                return m_nSubtype;
            }
        }

        void IPersistable.Serialize(bool serializing, IPersistBase p)
        {
            SerializeAttributes(serializing, p);
        }

        /// <summary>
        /// The count cached by ApplyGallery for this series' gallery subtype, otherwise the set's
        /// requirement.
        /// </summary>
        internal int GetRequiredSeriesCount()
        {
            if (m_galleryType != null)
                return m_nNumSeries;
            else
                return Globals.GetReqSeries();
        }

        /// <summary>
        /// When no gallery type is passed in, it is resolved from the gallery through Globals. The
        /// gallery is also stored as an attribute, so the Gallery getter and ShouldSerializeGallery
        /// see it as the series' own value.
        /// </summary>
        internal void ApplyGallery(Gallery gallery, int nSubtype, IGalleryType galleryType, IGalleryTypeEx galleryTypeEx, SeriesAttributes sa)
        {
            if (galleryType == null)
                Globals.GetGalleryTypeFromGallery(gallery, out galleryType, out galleryTypeEx);
            SetAttribute(AttributeCode.Gallery, gallery);
            m_galleryTypeEx = galleryTypeEx;
            m_galleryType = galleryType;
            m_nSubtype = nSubtype;

            // Must follow the assignment of m_galleryType, which these two calls read.
            m_propSet = m_galleryType.GetProperties(nSubtype);
            m_nNumSeries = m_galleryType.GetNumSeries(nSubtype);
        }

        [NotifyParentProperty(true)]
        public Gallery Gallery {
            get
            {
                object o = GetAttribute(AttributeCode.Gallery);
                if (o == null)
                    return Globals.m_nGallery;
                return (Gallery)o;
            }
            set
            {
                // An owned series routes the change through OnSeriesGalleryChanged with its own
                // index and marks the chart for reconfiguration. A detached one only stores the
                // value, which SetDisplayInfo applies later.
                if (Globals != null)
                {
                    Globals.OnSeriesGalleryChanged(SeriesIndex, value, null, false, true);
                    Globals.ChartReference.m_nFlags |= ElementFlags.NeedsReconfiguration;
                }
                else
                {
                    SetAttribute(AttributeCode.Gallery, value);
                }
            }
        }

        public override string ToString()
        {
            // A non-empty legend wins. Otherwise the number is 1-based, so SeriesIndex 2 with the
            // fallback mask gives "Series #3". When detached, the culture passed is null and
            // String.Format then uses the current culture.
            if (SeriesIndex == -1)
                return "New Series";
            else
            {
                string sLegend = Legend;
                return (sLegend != null  && sLegend.Length > 0) ? sLegend : String.Format(Globals != null ? Globals.ChartReference.ReferentialCulture : null, Globals != null ? Globals.ChartReference.GetString("LegMask.Series") : "Series #{0}", SeriesIndex + 1);
            }
        }

        [DefaultValue(YAxis.Left), NotifyParentProperty(true)]
        public YAxis YAxis {
            get
            {
                object o = GetAttribute(AttributeCode.YAxis);
                // Stored as a short; when nothing is stored, the position of the set's default
                // axis is used.
                return (o != null) ? (YAxis)(short)o : (YAxis)Globals.m_axis.AxisPos;
            }
            set
            {
                if (Globals != null)
                {
                    // Sequence example: moving a series from an axis to Left decrements that axis
                    // and stores null, so it no longer counts the series.
                    object o = GetAttribute(AttributeCode.YAxis);
                    if (o != null)
                    {
                        Axis axis = Globals.ChartReference.Axes.Find((short)o);
                        if (axis != null)
                            axis.Index--;
                    }
                    Axis theAxis = Globals.ChartReference.Axes.Find((short)value);
                    if (theAxis != null && value != YAxis.Left)
                        theAxis.Index++;
                }
                // Left is kept as "no value", which the getter then resolves through the default
                // axis.
                SetAttribute(AttributeCode.YAxis, value == YAxis.Left ? null : (object)(short)value);
                NotifyPropertySet(SetPropFlag.Data | SetPropFlag.Plot);
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Legend {
            get {
                // The legend text lives in the chart's per-series legend list; while detached it
                // is held in this object's attribute store.
                if (Globals == null)
                    return (string)GetAttribute(AttributeCode.SeriesLegend);
                // The chart's legend list is indexed by series position.
                return Globals.ChartReference.SerLeg[SeriesIndex];
            }
            set {
                if (Globals != null)
                    Globals.ChartReference.SerLeg[SeriesIndex] = value;
                else
                    SetAttribute(AttributeCode.SeriesLegend, value);
                NotifyPropertySet(SetPropFlag.Plot | SetPropFlag.Legend);                
            }
        }

        [NotifyParentProperty(true)]
        public bool Stacked {
            get
            {
                object o = GetAttribute(AttributeCode.Stacked);
                // Any default stacking mode other than None reads as true.
                if (o == null)
                    return Globals.m_nStacked != global::SysaVo.ChartFX.Stacked.None;
                return (bool)o;
            }
            set
            {
                SetAttribute(AttributeCode.Stacked, value);
                NotifyPropertySet(SetPropFlag.Data | SetPropFlag.Plot | SetPropFlag.Legend);                
            }
        }

        [NotifyParentProperty(true)]
        public short MarkerStep {
            get
            {
                object o = GetAttribute(AttributeCode.MarkerStep);
                if (o == null)
                    return Globals.m_nMarkerStep;
                return (short)o;
            }
            set
            {
                SetAttribute(AttributeCode.MarkerStep, value);
                NotifyPropertySet(SetPropFlag.Plot);                
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public SmoothFlags SmoothFlags {
            get
            {
                object o = GetAttribute(AttributeCode.Smooth);
                if (o == null)
                    return Globals.m_nSmoothFlags;
                return (SmoothFlags)o;
            }
            set
            {
                SetAttribute(AttributeCode.Smooth, value);
                NotifyPropertySet(SetPropFlag.Plot | SetPropFlag.Tooltip | SetPropFlag.Legend | SetPropFlag.DataEditor | SetPropFlag.Toolbar | SetPropFlag.Image);                
            }
        }

        [NotifyParentProperty(true), DefaultValue(true)]
        public bool Visible {
            get
            {
                object o = GetAttribute(AttributeCode.Visible);
                // The default is taken from the Hidden type flag on the series set.
                if (o == null)
                    return !Globals.IsType(ChartType.Hidden);
                return (bool)o;
            }
            set
            {
                // Only false is stored. Setting true clears the override, so the value is
                // inherited again.
                SetAttribute(AttributeCode.Visible, value ? null : (object)value);
                NotifyPropertySet(SetPropFlag.Data | SetPropFlag.Plot | SetPropFlag.Tooltip | SetPropFlag.Legend | SetPropFlag.DataEditor | SetPropFlag.Toolbar | SetPropFlag.Scale | SetPropFlag.Image);                
            }
        }

        [NotifyParentProperty(true)]
        public override Color Color {
            get
            {
                object o = GetAttribute(AttributeCode.Color);
                // With no own colour, the chart palette supplies one by series index.
                if (o == null)
                    return Globals.ChartReference.m_SeriesColors.GetSeriesColor(SeriesIndex);
                return (Color)o;
            }
            set
            {
                // Color.Empty removes the override and returns the series to its palette colour.
                SetAttribute(AttributeCode.Color, (value != Color.Empty) ? (object)value : null);
                NotifyPropertySet(SetPropFlag.Plot | SetPropFlag.Tooltip | SetPropFlag.Legend | SetPropFlag.DataEditor | SetPropFlag.Toolbar | SetPropFlag.Image);                
            }
        }

        /// <summary>
        /// Paints this series' legend marker onto a caller's Graphics through a temporary
        /// SeriesPainter bracketed by BeginPaint and EndPaint. An item of -1 uses series-level
        /// attributes; any other item also selects that point. radius replaces the marker size and
        /// gives the drawn size.
        /// </summary>
        public void DrawMarker(Graphics g, Point pt, int item, int radius, bool drawLine) {
            SeriesPainter render = new SeriesPainter(Globals.ChartReference, false, true);
            render.m_gx = new GraphicsEx(g);
            render.BeginPaint(false);
            render.m_nCurSer = SeriesIndex;
            render.SelectSeries(SeriesIndex);
            if (item != -1)
            {
                render.m_nCurVal = item;
                render.SelectPoint(SeriesIndex, item);
            }
            // Set after the series and point selection and before SelectObjects, in the order the
            // painter is driven here.
            render.m_attributesThis.m_nMarkerSize = (short)radius;
            render.SelectObjects();
            render.DrawMarkerAsLegend(pt.X, pt.Y, radius, 0, drawLine);
            render.EndPaint();
        }

        /// <summary>
        /// The designer writes these properties only when the series holds its own value; inherited
        /// defaults are not serialized.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeSmoothFlags() {
            return GetAttribute(AttributeCode.Smooth) != null;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeGallery() {
            return GetAttribute(AttributeCode.Gallery) != null;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeMarkerStep() {
            return GetAttribute(AttributeCode.MarkerStep) != null;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeStacked()
        {
            return GetAttribute(AttributeCode.Stacked) != null;
        }

        /// <summary>
        /// Caches filled by ApplyGallery; while m_galleryType is null, the gallery getters use the
        /// set's defaults.
        /// </summary>
        private GalleryProp m_propSet;
        private IGalleryType m_galleryType;
        private IGalleryTypeEx m_galleryTypeEx;
        private int m_nSubtype;
        private int m_nNumSeries;
    }
}
