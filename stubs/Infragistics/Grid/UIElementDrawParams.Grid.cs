// Stand-in members of the control suite's UIElementDrawParams (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing.Imaging;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public partial struct UIElementDrawParams
    {
        public bool UsesThemes { get { return false; } }

        public void DrawImage(Image image, Rectangle destRect, Rectangle srcRect, ImageAttributes attributes)
        {
            if (image == null || this.Graphics == null)
                return;
            if (attributes == null)
                this.Graphics.DrawImage(image, destRect, srcRect, GraphicsUnit.Pixel);
            else
                this.Graphics.DrawImage(image, destRect, srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height, GraphicsUnit.Pixel, attributes);
        }

        /// <summary>Draws the chosen sides of a rectangle's border in one colour (every style as a solid line).</summary>
        public void DrawBorders(UIElementBorderStyle style, Border3DSide sides, Color color, Rectangle rect, Rectangle invalidRect)
        {
            if (this.Graphics == null || style == UIElementBorderStyle.None || rect.Width <= 0 || rect.Height <= 0)
                return;
            using (Pen pen = new Pen(color))
            {
                if (style == UIElementBorderStyle.Dotted || style == UIElementBorderStyle.Dashed)
                    pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot;
                int right = rect.Right - 1, bottom = rect.Bottom - 1;
                if ((sides & Border3DSide.Left) != 0) this.Graphics.DrawLine(pen, rect.Left, rect.Top, rect.Left, bottom);
                if ((sides & Border3DSide.Top) != 0) this.Graphics.DrawLine(pen, rect.Left, rect.Top, right, rect.Top);
                if ((sides & Border3DSide.Right) != 0) this.Graphics.DrawLine(pen, right, rect.Top, right, bottom);
                if ((sides & Border3DSide.Bottom) != 0) this.Graphics.DrawLine(pen, rect.Left, bottom, right, bottom);
            }
        }
    }
}
