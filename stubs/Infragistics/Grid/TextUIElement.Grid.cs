// Stand-in members of the control suite's TextUIElement (Infragistics.Win) that the grid (part 014) uses.
using System;

namespace Infragistics.Win
{
    public partial class TextUIElement
    {
        public HAlign TextHAlign { get; set; }

        public VAlign TextVAlign { get; set; }
    }
}
