// Stand-in members of the control suite's DrawUtility (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public static partial class DrawUtility
    {
        public static int ScrollControl(Control control, int dx, int dy, Rectangle scrollRect, Rectangle clipRect,
            ref Rectangle invalidRect, bool invalidateChildren, bool allowDirtyChildren, bool useFastMethod, object scrollOnlyScrollableRegion)
        {
            Rectangle area = Rectangle.Intersect(scrollRect, clipRect.IsEmpty ? scrollRect : clipRect);
            invalidRect = area;
            control.Invalidate(area, invalidateChildren);
            return 0;
        }
    }
}
