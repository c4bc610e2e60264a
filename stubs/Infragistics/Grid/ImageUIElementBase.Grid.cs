// Stand-in members of the control suite's ImageUIElementBase (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public abstract partial class ImageUIElementBase
    {
        public bool CenterImage { get; set; }
    }
}
