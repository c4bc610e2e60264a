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
    }
}
