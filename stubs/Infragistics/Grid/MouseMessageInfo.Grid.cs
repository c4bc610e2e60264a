// Stand-in members of the control suite's MouseMessageInfo (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public partial struct MouseMessageInfo
    {
        public int X { get; set; }

        public int Y { get; set; }

        public MouseButtons Buttons { get; set; }
    }
}
