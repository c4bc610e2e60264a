/*
 * Fills a rectangle with a GDI+ gradient brush: linear in one of four fixed directions, linear at
 * a set angle, or radial. The stops come from a color list whose first and last entries are the
 * start and end colors. Missing colors fall back to the host's ambient element colors, then to
 * white and black. Optional Position and Factor lists add a Blend or ColorBlend when their counts
 * match. RecalcLayout stores the inner rectangle that the next Draw uses as gradient bounds. The
 * public setters tell the host the adornment changed, and Serialize writes or reads the type,
 * angle, colors and both float lists.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Borders.Design;

namespace SysaVo.ChartFX.Borders
{
	[TypeConverter(typeof(InstanceDescriptorConverter))]
	public class GradientBackground : MarshalByRefObject, IAdornment, IDisposable, IPersistable, IBackAdornment
	{
        /// <summary>
        /// Growable list of colors. Reads past the end give Color.Empty, and writes past the end
        /// pad with Color.Empty, so callers never have to size it first.
        /// </summary>
        public class ColorCollection : ICollection
        {
            internal ArrayList items;
            /// <summary>
            /// Set by the owning GradientBackground's Host setter; the first and last color getters
            /// use it as a fallback.
            /// </summary>
            internal IAdornmentHost adornmentHost;

            public ColorCollection()
            {
                items = new ArrayList();
            }

            public Color this[int i] {
                get 
                {
                    // An index at or past Count yields Color.Empty instead of throwing, but a
                    // negative index still reaches the ArrayList and throws
                    // ArgumentOutOfRangeException.
                    if (i< items.Count)
                        return (Color)items[i];
                    else 
                        return System.Drawing.Color.Empty;
                }
                set 
                {
                    // Pads up to index i so the assignment is in range; setting [3] on an empty
                    // list adds four Empty entries, then overwrites the last of them.
                    for (int i1 = items.Count; i1 <= i; ++i1)
                        items.Add(System.Drawing.Color.Empty);
                    items[i] = value;
                }
            }

            internal Color FirstColor 
            {
                get 
                {
                    // With no stored colors the host's ambient Start color is used; without a host
                    // or ambient, the result is Color.Empty.
                    if (items.Count > 0) 
                        return (Color)items[0];
                    // try to retrieve the default start element color from the host
                    else if (adornmentHost != null)
                    {
                        IFrameAmbient fa = adornmentHost.FrameAmbient;
                        if (fa != null)
                            return fa.GetElementColor(ElementColor.Start, System.Drawing.Color.Empty);
                    }
                    return System.Drawing.Color.Empty;
                }
                set 
                {
                    // Replaces entry 0 when one exists, otherwise appends it as the only entry.
                    if (items.Count > 0) 
                        items[0] = value;
                    else 
                        items.Add(value);
                }
            }

            internal Color LastColor 
            {
                get 
                {
                    // Needs at least two entries. A single stored color counts as the first color
                    // only, so for [Red] this getter falls back to the host's End color or
                    // Color.Empty.
                    if (items.Count > 1) 
                        return (Color)items[items.Count - 1];
                    // try to retrieve the default end element color from the host
                    else if (adornmentHost != null)
                    {
                        IFrameAmbient fa = adornmentHost.FrameAmbient;
                        if (fa != null)
                            return fa.GetElementColor(ElementColor.End, System.Drawing.Color.Empty);
                    }
                    return System.Drawing.Color.Empty;
                }
                set 
                {
                    if (items.Count > 1) 
                        items[items.Count - 1] = value;
                    else 
                    {
                        // On an empty list an Empty placeholder goes in first, so the value
                        // becomes entry 1. Setting the last color on [] gives [Empty, value]; on
                        // [Red] it gives [Red, value].
                        if (items.Count == 0)
                            items.Add(System.Drawing.Color.Empty);
                        items.Add(value);
                    }
                }
            }

            internal Color[] ColorArray 
            {
                // Typed copy of every stored color, in order, used as the ColorBlend colors in
                // Draw.
                get { return (Color[])items.ToArray(typeof(Color)); }
            }

            public void Clear()
            {
                items.Clear();
            }
        	
            #region ICollection Members

            void ICollection.CopyTo(Array array, int index)
            {
                items.CopyTo(array,index);
            }

            public int Count
            {
                get
                {
                    return items.Count;
                }
            }

            bool ICollection.IsSynchronized
            {
                get
                {
                    return items.IsSynchronized;
                }
            }

            object ICollection.SyncRoot
            {
                get
                {
                    return items.SyncRoot;
                }
            }

            #endregion
            #region IEnumerable Members

            IEnumerator IEnumerable.GetEnumerator()
            {
                return items.GetEnumerator();
            }

            public void CopyTo(Color[] array, int index)
            {
                items.CopyTo(array,index);
            }

            #endregion
        }

        /// <summary>
        /// Float counterpart of ColorCollection: reads past the end give 0, and writes past the end
        /// pad with zeros.
        /// </summary>
        public class FloatCollection : ICollection
        {
            internal ArrayList values;

            public FloatCollection()
            {
                values = new ArrayList();
            }

            public float this[int i] {
                get 
                {
                    if (i<values.Count)
                        return (float)values[i];
                    else 
                        return 0;
                }
                set 
                {
                    // The explicit float cast matters: a boxed int 0 would make the (float)
                    // unboxing in the getter and in ToArray throw InvalidCastException.
                    for (int i1 = values.Count; i1 <= i; ++i1)
                        values.Add((float)0);
                    values[i] = value;
                }
            }

            internal float[] ValueArray 
            {
                get { return (float[])values.ToArray(typeof(float)); }
            }
        	
            #region ICollection Members

            void ICollection.CopyTo(Array array, int index)
            {
                values.CopyTo(array,index);
            }

            public int Count
            {
                get
                {
                    return values.Count;
                }
            }

            bool ICollection.IsSynchronized
            {
                get
                {
                    return values.IsSynchronized;
                }
            }

            object ICollection.SyncRoot
            {
                get
                {
                    return values.SyncRoot;
                }
            }

            #endregion
            #region IEnumerable Members

            IEnumerator IEnumerable.GetEnumerator()
            {
                return values.GetEnumerator();
            }

            public void CopyTo(float[] array, int index)
            {
                values.CopyTo(array,index);
            }

            #endregion
        }

		/// <summary>
		/// Never null; created in the constructor and cleared before loading.
		/// </summary>
		ColorCollection color;
		/// <summary>
		/// Null until the Position property or Serialize supplies it; Draw applies a blend only
		/// when it is non-null.
		/// </summary>
		FloatCollection position;
		/// <summary>
		/// Null until the Factor property or Serialize supplies it; a non-null value makes Draw
		/// prefer a factor Blend over a ColorBlend.
		/// </summary>
		FloatCollection factor;
    	/// <summary>
    	/// Empty until RecalcLayout runs; after that it replaces the painted rectangle as the
    	/// gradient bounds.
    	/// </summary>
    	Rectangle boundsReplacement = Rectangle.Empty;
        IAdornmentHost adornmentHost;
		GradientType aradType;
        /// <summary>
        /// In degrees; used only by the Angled type.
        /// </summary>
        float angle;

        public GradientBackground() : this(GradientType.Horizontal) {}

		public GradientBackground(GradientType type)
		{
			color = new ColorCollection();
			aradType = type;

            // Matches the DefaultValue on Angle and the default passed to Serialize.
            angle = 45;
		}

		#region IPersistable Members

        void IPersistable.Serialize(bool fNew, IPersistBase ipb)
        {
            // Type and Angle use the same calls in both directions. The colors need separate save
            // and load branches because the count must be handled before the indexed entries.
            aradType = (GradientType)ipb.Serialize("Type", aradType, GradientType.Horizontal);
            ipb.Serialize("Angle", ref angle, 45);

            // Index keys such as "Color0" are formatted with the persistence culture.
            System.Globalization.CultureInfo ci = ipb.Culture;
            Color clr = System.Drawing.Color.Empty;

            if (fNew) 
            {
                // save colors
                int count = color.Count;
                int i = 0;
                ipb.Serialize("ColorCount",ref count,0);
                for (i = 0; i < count; ++i) 
                {
                    // Colors [Red, Blue] are saved as ColorCount 2, Color0 Red and Color1 Blue.
                    clr = color[i];
                    ipb.Serialize("Color" + i.ToString(ci), ref clr, System.Drawing.Color.Empty);
                }
            }
            else 
            {
                // load colors
                int count = 0;
                int i = 0;
                // Clearing first makes the loaded colors replace the current ones, and the indexer
                // grows the list one slot per key.
                color.Clear();
                ipb.Serialize("ColorCount",ref count,0);
                for (i = 0; i < count; ++i) 
                {
                    ipb.Serialize("Color" + i.ToString(ci), ref clr, System.Drawing.Color.Empty);
                    color[i] = clr;
                }
            }

            // The returned object replaces the field, so loading decides whether Draw sees null or
            // a list here.
            position = (FloatCollection)ipb.Serialize("Position",position,"FloatCollection",ObjFlags.Create);
            factor = (FloatCollection)ipb.Serialize("Factor",factor,"FloatCollection",ObjFlags.Create);
        }

        #endregion	

        /// <summary>
        /// Runs one FillInternal pass on a plain Graphics. It wraps the Graphics and builds the
        /// info structures that the explicit Draw expects, with the caller's external color set.
        /// </summary>
        public void Draw(Graphics graphics, Rectangle rect, Color clrExternal)
        {
            GraphicsEx gx = new GraphicsEx(graphics);
            AdornmentInfo ai = new AdornmentInfo();
            ai.clrExternal = clrExternal;
            PaintInfo pi = new PaintInfo();
            pi.adornment = this;
            pi.gx = gx;
            ((IAdornment)this).Draw(AdornmentItem.FillInternal, gx, ref rect, ref ai, ref pi);
            // After this call the wrapper no longer refers to the caller's Graphics.
            gx.Graphics = null;
        }

        #region IAdornment Members
        AdornmentFlags IAdornment.Draw(AdornmentItem item, IGraphicsEx gx, ref Rectangle rc, ref AdornmentInfo ai, ref PaintInfo pi)
        {
            Rectangle rectBounds;
            // For linear types the gradient spans the inner rectangle from the last RecalcLayout,
            // else the painted rectangle, shifted back by ptOffset. Bounds (10,10,100,50) with
            // ptOffset (4,2) give (6,8,100,50). The fill itself always covers rc.
            if (this.boundsReplacement.IsEmpty)
                rectBounds = rc;
            else
                rectBounds = this.boundsReplacement;
            rectBounds.Offset(-ai.ptOffset.X,-ai.ptOffset.Y);
            LinearGradientBrush brushLinear = null;
            PathGradientBrush brushPath = null;
            Brush brush = null;
            Color clrStart = color.FirstColor;
            Color clrEnd = color.LastColor;
            IAdornmentHost host = pi.adornmentInfo.host;
            IFrameAmbient fa = (host != null)? host.FrameAmbient: null;
            // An Empty start color is resolved through the paint host's ambient. If there is no
            // ambient it becomes White; an ambient that returns Empty leaves it Empty.
            if (clrStart == System.Drawing.Color.Empty) {
                // use the host's default element color if available
                clrStart = (fa != null)? fa.GetElementColor(ElementColor.Start, clrStart) : System.Drawing.Color.White;
            }
            if (clrEnd == System.Drawing.Color.Empty) {
                // use the host's default element color if available
                clrEnd = (fa != null)? fa.GetElementColor(ElementColor.End, clrEnd) : System.Drawing.Color.Black;
            }

            // This range test treats Horizontal through BackwardDiagonal as the linear types that
            // map straight onto a LinearGradientMode.
            if (this.aradType >= GradientType.Horizontal && this.aradType <= GradientType.BackwardDiagonal)
            {
                LinearGradientMode mode= LinearGradientMode.Horizontal;

                switch (this.aradType) 
                {
                    case GradientType.Horizontal: 
                        mode = LinearGradientMode.Horizontal;
                		break;
		
                    case GradientType.Vertical:
                        mode = LinearGradientMode.Vertical;
                		break;

                    case GradientType.ForwardDiagonal:
                        mode = LinearGradientMode.ForwardDiagonal;
                		break;

                    case GradientType.BackwardDiagonal:
                        mode = LinearGradientMode.BackwardDiagonal;
                		break;

                }
                brush = brushLinear = new LinearGradientBrush(rectBounds,clrStart,clrEnd,mode);
            }
            else if (this.aradType == GradientType.Angled) 
            {
                // The angle is in degrees, and the true argument lets GDI+ scale the angle with
                // the rectangle's shape.
                brush = brushLinear = new LinearGradientBrush(rectBounds,clrStart,clrEnd,angle,true);
            }
            else if (this.aradType == GradientType.Radial) 
            {
                // The ellipse is inscribed in rc itself, not in rectBounds, so the radial gradient
                // ignores the stored layout bounds and ptOffset.
                System.Drawing.Drawing2D.GraphicsPath path = new System.Drawing.Drawing2D.GraphicsPath();
                path.AddEllipse(rc);
                brush = brushPath = new PathGradientBrush(path);
                // The edge gets the start color and the center the end color only when no factor
                // list exists.
                if (factor == null) 
                {
                    brushPath.SurroundColors = new Color[1] { clrStart };
                    brushPath.CenterColor = clrEnd;
                }
                // The path is only needed to build the brush.
                path.Dispose();
            }

            if (brush != null) 
            {
                // With Position set, a non-null Factor list wins: a Blend is applied when its
                // count matches Position. Otherwise a ColorBlend is applied when the color count
                // matches Position. Any mismatch leaves the plain two-color brush. Example: 3
                // colors and 3 positions with factor null give a ColorBlend, but just reading the
                // Factor property creates an empty list, and 0 ≠ 3 means nothing is applied.
                if(position != null) 
                {
                    int count = this.position.Count;
                    if (factor != null) 
                    {
                        if (count == factor.Count) 
                        {
                            Blend blend = new Blend(count);
                            blend.Factors = factor.ValueArray;
                            blend.Positions = position.ValueArray;
                            if (brushLinear != null) 
                            {
                                brushLinear.Blend = blend;
                            }
                            else 
                            {
                                brushPath.Blend = blend;
                            }
                        }
                    }
                    else if (count == this.color.Count) 
                    {
                        ColorBlend blend = new ColorBlend(count);
                        blend.Colors = color.ColorArray;
                        blend.Positions = position.ValueArray;
                        if (brushLinear != null) 
                        {
                            brushLinear.InterpolationColors = blend;
                        }
                        else 
                        {
                            brushPath.InterpolationColors = blend;
                        }
                    }
                }
                // The ellipse leaves the corners of rc unpainted by the path brush, so the whole
                // rectangle is first filled with the stored first color, or its host fallback,
                // rather than the resolved clrStart.
                if (brushPath != null) 
                {
                    // erase existing stuff
                    Brush brushSolid = new SolidBrush(color.FirstColor);
                    gx.FillRectangle(brushSolid,rc);
                    brushSolid.Dispose();
                }
                gx.FillRectangle(brush,rc);
                brush.Dispose();
            }
            // Returned on every path, including when the type matched no branch and nothing was
            // drawn.
            return AdornmentFlags.TransparentBack;
        }

        void IAdornment.RecalcLayout(AdornmentItem item, ref Rectangle outerRect, ref Rectangle innerRect, int flags)
        {
            // Only the inner rectangle is kept, for use as gradient bounds by the next Draw;
            // outerRect is ignored.
            boundsReplacement = innerRect;
        }

        void IAdornment.GetInternalOffset(IAdornment adornmentSource, InternalBorder ib, out int x, out int y)
        {
            // no internal offset
            x = y = 0;
        }


        AdornmentFlags IAdornment.Flags
        {
            get
            {
                return AdornmentFlags.None;
            }
        }

        IAdornmentHost IAdornment.Host
        {
            get
            {
                return adornmentHost;
            }
            set
            {
                adornmentHost = value;
                // Passed on so the color list's first and last color getters can reach the ambient
                // colors.
                color.adornmentHost = value;
            }
        }

        Color IAdornment.Color 
        {
            get
            {
                // Reading gives the first color, while writing sets the last one.
                return color.FirstColor;
            }
            set
            {
                color.LastColor = value;
            }
        }
        #endregion

        #region Implementation of IDisposable
        void IDisposable.Dispose() 
        {}
        #endregion

        #region GradientBrush Properties

        /// <summary>
        /// Fixed value; the setter ignores input, and ShouldSerializeAssemblyName keeps it out of
        /// designer serialization.
        /// </summary>
        [System.ComponentModel.Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
        public string AssemblyName 
        {
            get { return "ChartFX.Borders"; }
            set { }
        }
        #region Colors

        [EldevexDescription("GradientBackground.ColorFrom")]
        [NotifyParentProperty(true)]
        public System.Drawing.Color ColorFrom 
        {
            get { return color.FirstColor; }
            set { 
                // Writes stored entry 0, then tells the host that the adornment changed.
                color.FirstColor = value; 
                if (adornmentHost != null) 
                    adornmentHost.OnAdornmentDirty(false,false); 
            }
        }

        [NotifyParentProperty(true)]
        [EldevexDescription("GradientBackground.ColorTo")]
        public System.Drawing.Color ColorTo 
        {
            get { return color.LastColor; }
            set { 
                // On an empty list this leaves an Empty placeholder as the first color; Draw later
                // resolves it through the host or to White.
                color.LastColor = value; 
                if (adornmentHost != null) 
                    adornmentHost.OnAdornmentDirty(false,false); 
            }
        }

        /// <summary>
        /// Colors when more than two colors are used. ColorFrom and ColorTo always hold the first and last color of
        /// the color gradient. Use this property to set internal colors
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public GradientBackground.ColorCollection Color 
        {
            get {
                return color;
            }
        }

        /// <summary>
        /// Provides optional positions of blending colors. Use it if more than 2 colors are specified to
        /// correlate index i between Colors and Positions. NOTE: Positions must range from 0.0 to 1.0,
        /// not 0 to width. Colors.Count and Positions.Count must match. 
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public GradientBackground.FloatCollection Position 
        {
            get {
                // Created on first read, so merely reading this property turns on the blend logic
                // in Draw.
                if (position == null) 
                    position = new GradientBackground.FloatCollection();
                return position;
            }
        }

        /// <summary>
        /// Provides blend factors. Use this property in replacement of the Colors collection. Do not
        /// set both collections, or the Colors property will have no effect. Position.Count and
        /// Factor.Count must match.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public GradientBackground.FloatCollection Factor 
        {
            get {
                // Created on first read. Once it exists, even empty, Draw no longer applies the
                // color list as a ColorBlend.
                if (factor == null) 
                    factor = new GradientBackground.FloatCollection();
                return factor;
            }
        }

        #endregion

        #region Misc

        [System.ComponentModel.DefaultValue(45.0f)]
        [EldevexDescription("GradientBackground.Angle")]
        [NotifyParentProperty(true)]
        public float Angle {
            set { 
                angle = value; 
                if (adornmentHost != null) 
                    adornmentHost.OnAdornmentDirty(false,false); 
            }
            get { return angle; }
        }

        [EldevexDescription("GradientBackground.Type")]
        [NotifyParentProperty(true)]
        [System.ComponentModel.DefaultValue(GradientType.Horizontal)]
        public SysaVo.ChartFX.Borders.GradientType Type 
        {
            set { 
                aradType = value; 
                if (adornmentHost != null) 
                    adornmentHost.OnAdornmentDirty(false,false); 
            }
            get { return aradType; }
        }
        #endregion
        #endregion
        /// <summary>
        /// Only an explicitly stored, non-Empty entry 0 is persisted; colors that come from the
        /// host fallback are not.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeColorFrom() 
        {
            int count = this.color.Count;
            if (count == 0)
                return false;
            return this.color[0] != System.Drawing.Color.Empty;
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeColorTo() 
        {
            // Checks the last stored entry even when there is just one, so [Red] counts as a
            // ColorTo value although the LastColor getter ignores it.
            int count = this.color.Count;
            if (count == 0)
                return false;
            return this.color[count - 1] != System.Drawing.Color.Empty;
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool ShouldSerializeAssemblyName() 
        {
            return false;
        }
    }
}
