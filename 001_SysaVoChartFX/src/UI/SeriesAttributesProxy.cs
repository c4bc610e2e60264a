/*
 * Serves as a series-attributes object at index -1 whose attribute reads and writes go straight to
 * the defaults on the series set instead of a per-series store. Series without their own values
 * fall back to these defaults. GetAttribute maps each attribute code to a field, flag or chart
 * property. SetAttribute ignores null and unchanged values, writes the matching default, and
 * returns false on every path. The inherited SeriesAttributes properties call these two overrides,
 * so on the proxy, properties such as Stacked or MarkerStep read and write the chart-wide
 * defaults.
 */
using System;
using System.Security;
using System.Drawing;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.UI
{
    internal sealed class SeriesAttributesProxy : SeriesAttributes
    {
        /// <summary>
        /// Built with index -1 because it stands for no single series.
        /// </summary>
        internal SeriesAttributesProxy(ChartSeriesSet globalAttributes) : base(globalAttributes, -1)
        {
        }

        protected internal override bool SetAttribute(AttributeCode nAttributeCode, object thisValue)
        {
            // The comparison uses this class's GetAttribute, so setting MarkerSize to the current
            // default changes nothing.
            if (thisValue == null)
                return false;
            else if (thisValue.Equals(GetAttribute(nAttributeCode)))
                return false;

            switch (nAttributeCode)
            {
                case AttributeCode.Type:
                    // Bits set in the constant keep their current value in m_dwTypeMask, and all
                    // other bits come from the new value. If the new value differs only inside
                    // those bits, the mask is left as it was.
                    Globals.m_dwTypeMask = (Globals.m_dwTypeMask & (ChartType)0x705F5F00) | ((ChartType)thisValue & ~(ChartType)0x705F5F00);
                    break;
                case AttributeCode.CylSides:
                    Globals.m_nCylSides = (short)thisValue;
                    break;
                case AttributeCode.MarkerShape:
                    Globals.m_nMarkerShape = (MarkerShape)thisValue;
                    break;
                case AttributeCode.MarkerSize:
                    Globals.m_nMarkerSize = (short)thisValue;
                    break;
                case AttributeCode.Image:
                    Globals.m_image = (Image)thisValue;
                    break;
                case AttributeCode.Volume:
                    Globals.m_nVolume = (short)thisValue;
                    break;
                case AttributeCode.BorderWidth:
                    Globals.m_Border.Width = (short)thisValue;
                    break;
                case AttributeCode.BorderStyle:
                    Globals.m_Border.DashStyle =  (System.Drawing.Drawing2D.DashStyle)thisValue;
                    break;
                case AttributeCode.BorderColor:
                    Globals.m_Border.Color = (Color)thisValue;
                    break;
                case AttributeCode.LabelAlignment:
                    Globals.m_wLabelAlign = (DT)thisValue;
                    break;
                case AttributeCode.LabelAngle:
                    Globals.m_nLabelAngle = (short)thisValue;
                    break;
                case AttributeCode.Scheme:
                    Globals.m_nScheme = (Scheme)thisValue;
                    break;
                case AttributeCode.BorderEffect:
                    Globals.m_nBorderEffect = (BorderEffect)thisValue;
                    break;
                case AttributeCode.Color:
                    Globals.m_clrFore = (Color)thisValue;
                    break;
                case AttributeCode.ColorBack:
                    Globals.m_clrBack = (Color)thisValue;
                    break;
                case AttributeCode.URL:
                    Globals.m_sURL = (string)thisValue;
                    break;
                case AttributeCode.Smooth:
                    Globals.m_nSmoothFlags = (SmoothFlags)thisValue;
                    break;
                case AttributeCode.MarkerStep:
                    Globals.m_nMarkerStep = (short)thisValue;
                    break;
                case AttributeCode.Stacked:
                    // true maps to Normal and false to None. GetAttribute compares with Normal, so
                    // any other default mode reads back as false.
                    Globals.m_nStacked = (bool)thisValue ? global::SysaVo.ChartFX.Stacked.Normal : global::SysaVo.ChartFX.Stacked.None;
                    break;
                case AttributeCode.YAxis:
                    // The value is a short axis id looked up in the chart's axes. GetAttribute
                    // always reports Left, so setting Left matches it and is skipped above.
                    Globals.m_axis = Globals.ChartReference.Axes.Find((short)thisValue);
                    break;
                case AttributeCode.Gallery:
                    // Index -1 applies the gallery as the default for the whole set, with
                    // different flags from the per-series Gallery setter.
                    Globals.OnSeriesGalleryChanged(-1, (Gallery)thisValue, null, true, false);
                    break;
                case AttributeCode.Shading:
                    Globals.m_nPattern = (short)thisValue;
                    break;
                case AttributeCode.Visible:
                    // Visible is kept as the inverse of the Hidden type flag.
                    Globals.SetTypeFlag(ChartType.Hidden, !(bool)thisValue);
                    break;
                case AttributeCode.Pie:
                    // The Pie code is stored inverted: true clears the Pie flag. GetAttribute
                    // inverts it back, so a value read after a set matches what was written.
                    Globals.SetTypeFlag(ChartType.Pie, !(bool)thisValue);
                    break;
                case AttributeCode.RTL:
                    Globals.SetTypeFlag(ChartType.RTL, (bool)thisValue);
                    break;
                case AttributeCode.SeparateSlice:
                    Globals.m_nSeparateSlice = (short)thisValue;
                    break;
                case AttributeCode.ColorLabel:
                    Globals.m_clrLabel = (Color)thisValue;
                    break;
                case AttributeCode.Font:
                    Globals.m_fontLabel = (Font)thisValue;
                    break;
                case AttributeCode.Postback:
                    Globals.m_bPostback = (bool)thisValue;
                    break;
                case AttributeCode.StartCap:
                    Globals.m_Border.StartCap = (System.Drawing.Drawing2D.LineCap)thisValue;
                    break;
                case AttributeCode.EndCap:
                    Globals.m_Border.EndCap = (System.Drawing.Drawing2D.LineCap)thisValue;
                    break;
            }

            // The result is false even after a default has been written.
            return false;
        }

        /// <summary>
        /// Codes not listed return null. Legend returns an empty string because the proxy has no
        /// legend entry.
        /// </summary>
        protected internal override object GetAttribute(AttributeCode nAttributeCode)
        {
            switch (nAttributeCode)
            {
                case AttributeCode.Type:
                    return Globals.m_dwTypeMask;
                case AttributeCode.CylSides:
                    return Globals.m_nCylSides;
                case AttributeCode.MarkerShape:
                    return Globals.m_nMarkerShape;
                case AttributeCode.MarkerSize:
                    return Globals.m_nMarkerSize;
                case AttributeCode.Image:
                    return Globals.m_image;
                case AttributeCode.Volume:
                    return Globals.m_nVolume;
                case AttributeCode.BorderWidth:
                    return (short)Globals.m_Border.Width;
                case AttributeCode.BorderStyle:
                    return Globals.m_Border.DashStyle;
                case AttributeCode.BorderColor:
                    // Read from the chart's BorderColor rather than from m_Border, which the
                    // setter writes.
                    return Globals.ChartReference.BorderColor;
                case AttributeCode.LabelAlignment:
                    return Globals.m_wLabelAlign;
                case AttributeCode.LabelAngle:
                    return Globals.m_nLabelAngle;
                case AttributeCode.Scheme:
                    return Globals.m_nScheme;
                case AttributeCode.BorderEffect:
                    return Globals.m_nBorderEffect;
                case AttributeCode.Color:
                    return Globals.m_clrFore;
                case AttributeCode.ColorBack:
                    return Globals.m_clrBack;
                case AttributeCode.URL:
                    return Globals.m_sURL;
                case AttributeCode.Smooth:
                    return Globals.m_nSmoothFlags;
                case AttributeCode.MarkerStep:
                    return Globals.m_nMarkerStep;
                case AttributeCode.Stacked:
                    return Globals.m_nStacked == global::SysaVo.ChartFX.Stacked.Normal;
                case AttributeCode.YAxis:
                    // Always Left, whatever axis m_axis refers to.
                    return (short)YAxis.Left;
                case AttributeCode.Gallery:
                    return Globals.m_nGallery;
                case AttributeCode.Shading:
                    return Globals.m_nPattern;
                case AttributeCode.Visible:
                    return !Globals.IsType(ChartType.Hidden);
                case AttributeCode.Pie:
                    return !Globals.IsType(ChartType.Pie);
                case AttributeCode.RTL:
                    return Globals.IsType(ChartType.RTL);
                case AttributeCode.SeparateSlice:
                    return Globals.m_nSeparateSlice;
                case AttributeCode.ColorLabel:
                    // Read from the chart's PointLabelColor, while the setter writes m_clrLabel.
                    return Globals.ChartReference.PointLabelColor;
                case AttributeCode.Font:
                    return Globals.m_fontLabel;
                case AttributeCode.Legend:
                    return string.Empty;
                case AttributeCode.Postback:
                    return Globals.m_bPostback;
                case AttributeCode.StartCap:
                    return Globals.m_Border.StartCap;
                case AttributeCode.EndCap:
                    return Globals.m_Border.EndCap;
                // null means "no value" to callers, as with an unset attribute.
                default:
                    return null;
            }
        }
    }
}
