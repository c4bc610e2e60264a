// Stand-in members of the control suite's UltraControlBase (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public abstract partial class UltraControlBase
    {
        private int updateCount;

        /// <summary>Whether painting waits for EndUpdate.</summary>
        public bool IsUpdating { get { return this.updateCount > 0; } }

        public void BeginUpdate() { this.updateCount++; }

        public void EndUpdate()
        {
            if (this.updateCount > 0 && --this.updateCount == 0)
                this.Invalidate();
        }

        /// <summary>Whether the control draws with operating-system themes when they are active.</summary>
        public bool SupportThemes { get; set; }

        /// <summary>Scrolls part of the control by redrawing: the scrolled and invalid areas are invalidated.</summary>
        protected int ScrollControl(int dx, int dy, Rectangle scrollRect, Rectangle clipRect, ref Rectangle invalidRect,
            bool invalidateChildren, bool allowDirtyChildren, bool useFastMethod, short smoothScrollBitBlt)
        {
            Rectangle area = Rectangle.Intersect(scrollRect, clipRect.IsEmpty ? scrollRect : clipRect);
            invalidRect = area;
            this.Invalidate(area, invalidateChildren);
            return 0;
        }
    }
}
