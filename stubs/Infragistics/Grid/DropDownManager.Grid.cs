// Stand-in for the control suite's DropDownManager (Infragistics.Win) that the grid's drop-downs (part 014) open and close
// through: it shows a control in a drop-down window below its owner and calls back when the window closes.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public static class DropDownManager
    {
        private static readonly Hashtable openDropDowns = new Hashtable();

        /// <summary>Shows <paramref name="control"/> at <paramref name="location"/> (screen coordinates) for <paramref name="owner"/>.</summary>
        public static void DropDown(Control owner, Control control, Control editControl, EventHandler closeUpHandler,
            Rectangle ownerRect, Size size, Point location, bool rightAligned)
        {
            CloseDropDown(owner);
            ToolStripControlHost host = new ToolStripControlHost(control);
            host.AutoSize = false;
            host.Size = size;
            ToolStripDropDown dropDown = new ToolStripDropDown();
            dropDown.Padding = Padding.Empty;
            dropDown.Items.Add(host);
            dropDown.Closed += delegate
            {
                openDropDowns.Remove(owner);
                if (closeUpHandler != null)
                    closeUpHandler(control, EventArgs.Empty);
            };
            openDropDowns[owner] = dropDown;
            dropDown.Show(rightAligned ? new Point(location.X - size.Width, location.Y) : location);
        }

        public static bool IsDroppedDown(Control owner)
        {
            return owner != null && openDropDowns.ContainsKey(owner);
        }

        public static void CloseDropDown(Control owner)
        {
            ToolStripDropDown dropDown = owner == null ? null : openDropDowns[owner] as ToolStripDropDown;
            if (dropDown != null)
                dropDown.Close();
        }
    }
}
