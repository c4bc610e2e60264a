// Stand-in members of the control suite's AppearanceBase (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public abstract partial class AppearanceBase
    {
        /// <summary>The values this appearance has set.</summary>
        public AppearanceData Data { get { return this.data; } }

        public GradientStyle BackGradientStyle
        {
            get { return this.data.BackGradientStyle; }
            set { this.data.BackGradientStyle = value; }
        }

        /// <summary>The second colour of a gradient background.</summary>
        public Color BackColor2 { get; set; }

        /// <summary>A new appearance with the same key and values.</summary>
        public virtual AppearanceBase Clone()
        {
            Appearance copy = new Appearance(this.Key);
            copy.data = this.data;
            copy.fontData = this.fontData;
            return copy;
        }
    }
}
