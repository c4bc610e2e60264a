/*
 * A Windows Forms tree node that also carries a channel number and a path number next to its text,
 * hidden from editor browsing.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace API_viewer
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    public class FaderTreeNode : TreeNode
    {
        internal int Channel_Number;
        internal int Path_Number;

        public FaderTreeNode(string text, int channelnum, int pathnum)
        {
            base.Text = text;
            this.Channel_Number = channelnum;
            this.Path_Number = pathnum;
        }

        public FaderTreeNode()
        {
        }
    }
}
