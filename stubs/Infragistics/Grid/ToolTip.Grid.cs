// Stand-in for the control suite's ToolTip (Infragistics.Win) that the grid (part 014) shows over cells and buttons.
// Only the members 014 calls; it shows its text with a WinForms ToolTip on the owning control.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class ToolTip
    {
        private readonly Control control;
        private System.Windows.Forms.ToolTip tip;

        public ToolTip(Control control)
        {
            this.control = control;
        }

        public string ToolTipText { get; set; }

        public Font Font { get; set; }

        public Padding Margin { get; private set; }

        public void SetMargin(int left, int top, int right, int bottom)
        {
            this.Margin = new Padding(left, top, right, bottom);
        }

        /// <summary>Shows the text below the mouse pointer.</summary>
        public void Show()
        {
            this.ShowAt(this.control.PointToClient(Cursor.Position + new Size(0, 20)));
        }

        /// <summary>Shows the text at a point in screen coordinates.</summary>
        public void Show(Point location, int autoPopDelay, bool a, bool b, bool c, Rectangle exclusionRect, bool d, bool e)
        {
            this.ShowAt(this.control.PointToClient(location));
        }

        /// <summary>Shows the text over a rectangle in screen coordinates.</summary>
        public void Show(Rectangle rect, int autoPopDelay, bool a, bool b, bool c, Rectangle exclusionRect, bool d, bool e)
        {
            this.ShowAt(this.control.PointToClient(rect.Location));
        }

        /// <summary>Shows the text over a rectangle in screen coordinates, for an editor's element.</summary>
        public void Show(Rectangle rect, bool a, bool b, bool c, Rectangle exclusionRect, bool d, bool e,
            EmbeddableEditorBase editor, EmbeddableEditorOwnerBase owner, object ownerContext)
        {
            this.ShowAt(this.control.PointToClient(rect.Location));
        }

        private void ShowAt(Point clientPoint)
        {
            if (this.control == null || string.IsNullOrEmpty(this.ToolTipText))
                return;
            if (this.tip == null)
                this.tip = new System.Windows.Forms.ToolTip();
            this.tip.Show(this.ToolTipText, this.control, clientPoint);
        }

        public void Hide()
        {
            if (this.tip != null && this.control != null)
                this.tip.Hide(this.control);
        }
    }
}
