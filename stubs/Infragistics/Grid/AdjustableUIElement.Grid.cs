// Stand-in members of the control suite's AdjustableUIElement (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public abstract partial class AdjustableUIElement
    {
        public virtual bool SupportsLeftRightAdjustmentsFromPoint(System.Drawing.Point point)
        {
            return this.SupportsLeftRightAdjustmentsFromRightBorder;
        }

        public virtual bool SupportsUpDownAdjustmentsFromPoint(System.Drawing.Point point)
        {
            return this.SupportsUpDownAdjustmentsFromBottomBorder;
        }
    }
}
