using System.Collections;

namespace Infragistics.Win.UltraWinDock 
{
    // Summary:
    //     Comparer for ordering panes
    internal partial class PaneComparer : IComparer
    {
        // Summary:
        //     Constructor
        internal PaneComparer()
        {
        }

        // Summary:
        //     Orders two panes (or the tabs of two panes) by their position in their group.
        public int Compare(object x, object y)
        {
            return IndexOf(x).CompareTo(IndexOf(y));
        }

        private static int IndexOf(object item)
        {
            DockablePaneBase pane = item is DockTabItem ? ((DockTabItem)item).Pane : item as DockablePaneBase;
            if (pane == null || pane.Parent == null)
                return -1;
            return pane.Parent.Panes.IndexOf(pane);
        }
    }
}
