/*
 * A background adornment that paints nothing. Both Draw methods return without touching the
 * graphics, and layout and serialization do nothing. Color always reads as Color.Empty, and writes
 * to it are discarded. The only state is the host reference, which is stored and handed back
 * unchanged.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Borders.Design;

namespace SysaVo.ChartFX.Borders
{
	[TypeConverter(typeof(InstanceDescriptorConverter))]
	public class DefaultBackground : MarshalByRefObject, IAdornment, IDisposable, IPersistable, IBackAdornment
	{
        /// <summary>
        /// Kept only so the Host property can return it; nothing else in this class reads it.
        /// </summary>
        IAdornmentHost adornmentHost;

        #region IPersistable Members
        
        void IPersistable.Serialize(bool fNew, IPersistBase ipb)
        {
        }

        #endregion	

        #region IAdornment Members
        AdornmentFlags IAdornment.Draw(AdornmentItem item, IGraphicsEx gx, ref Rectangle rc, ref AdornmentInfo ai, ref PaintInfo pi)
        {
            // No painting happens, and no flags are reported for any adornment item.
            return AdornmentFlags.None;
        }

        public void Draw(Graphics graphics, Rectangle rect, Color clrExternal)
        {}

        void IAdornment.RecalcLayout(AdornmentItem item, ref Rectangle outerRect, ref Rectangle innerRect, int flags)
        {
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
            }
        }

        Color IAdornment.Color 
        {
            get
            {
                return Color.Empty;
            }
            // Writes are dropped, so the getter keeps returning Color.Empty.
            set{}
        }

        #endregion

        #region Implementation of IDisposable
        void IDisposable.Dispose() 
        {}
        #endregion
	}
}
