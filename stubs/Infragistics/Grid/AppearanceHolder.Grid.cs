// Stand-in members of the control suite's AppearanceHolder (Infragistics.Win) that the grid (part 014) uses.
using System;

namespace Infragistics.Win
{
    public partial class AppearanceHolder
    {
        /// <summary>A holder for the same collection with a copy of this holder's appearance, if it has one.</summary>
        public AppearanceHolder Clone()
        {
            AppearanceHolder copy = new AppearanceHolder();
            copy.Collection = this.Collection;
            if (this.HasAppearance)
                copy.Appearance = this.Appearance.Clone();
            return copy;
        }
    }

    public partial class AppearanceHolder
    {
        /// <summary>Takes over the source's collection and a copy of its appearance.</summary>
        public void InitializeFrom(AppearanceHolder source)
        {
            if (source == null)
                return;
            this.Collection = source.Collection;
            this.Appearance = source.HasAppearance ? source.Appearance.Clone() : null;
        }
    }
}
