/*
 * Paints a group-box-style panel. OnPaint draws the bevel frame first and then the caption text
 * and collapse glyph on top of it. The frame's top edge runs through the middle of the caption
 * band, and DoubleLine can add a second line above it. The top edge is split into two segments so
 * that the measured caption text fits in the gap between them. Changing DoubleLine repaints the
 * control and raises DoubleLineChanged.
 */
namespace JalveVex.Windows.Forms.Magnetic
{
  using System;
  using System.ComponentModel;
  using System.Drawing;
  using System.Windows.Forms;

  [ToolboxBitmap(typeof(MagneticGroupBox))]
  public class MagneticGroupBox : PanelBase
  {
    [Category("Appearance")]
    [DefaultValue(true)]
    [Description("Draw double line in caption")]
    public bool DoubleLine
    {
      get
      {
        return doubleLine;
      }

      set
      {
        // Only a real change repaints and raises the event, so assigning the same value again does
        // nothing.
        if (doubleLine != value)
        {
          doubleLine = value;
          Invalidate();
          OnDoubleLineChanged(new EventArgs());
        }

      }
    }
    private bool doubleLine = true;

    [Category("Property Changed")]
    [Description("Occurs when the DoubleLine property changed")]
    public event EventHandler DoubleLineChanged;

    protected virtual void OnDoubleLineChanged(EventArgs e)
    {
      if (DoubleLineChanged != null)
        DoubleLineChanged(this, e);
    }

    /// <summary>
    /// Fixed x offset where the caption gap in the top edge begins; DrawCaption draws the text 4
    /// pixels further right.
    /// </summary>
    private int GetCaptionLeftMargin()
    {
      return 20;
    }

    /// <summary>
    /// Gives the x where the top edge resumes after the caption: 20 + 4 + measured text width, so a
    /// 50-pixel-wide caption leaves a gap from 20 to 74.
    /// </summary>
    private int GetCaptionRightMargin(Graphics g)
    {
      SizeF size = g.MeasureString(Text, Font);
      return GetCaptionLeftMargin() + 4 + (int)size.Width;
    }

    private void DrawCaption(Graphics g)
    {
      if (Text != String.Empty)
      {
        int captionLeftMargin = GetCaptionLeftMargin() + 4;
        g.DrawString(Text,
          Font,
          new SolidBrush(ForeColor),
          new PointF(captionLeftMargin,
          2));
      }

      if(AllowCollapse)
      {
        // The glyph is centred on half the caption height, shifted 3 pixels right; with a caption
        // height of 20 the centre is (13,10) and the box spans 8..18 on both axes.
        Point center = new Point(GetCaptionHeight() / 2,
          GetCaptionHeight() / 2);
        center.X += 3;
        Rectangle collapseRectangleIcon = new Rectangle(
            center.X - 5,
            center.Y - 5,
            10,
            10);

        g.FillRectangle(Brushes.White, collapseRectangleIcon);
        g.DrawRectangle(Pens.DarkGray, collapseRectangleIcon);
        // The horizontal bar is always drawn; when collapsed the vertical bar below is added,
        // giving a plus, otherwise a minus.
        g.DrawLine(Pens.Black,
                    center.X - 3,
                    center.Y,
                    center.X + 3,
                    center.Y);

        if (IsCollapsed)
        {
          g.DrawLine(Pens.Black,
                      center.X,
                      center.Y - 3,
                      center.X,
                      center.Y + 3);
        }
      }
    }

    private void DrawBevel(Graphics g)
    {
      int captionHeight = GetCaptionHeight();
      Rectangle rect = ClientRectangle;
      // Shrinking by one pixel keeps lines drawn at the right and bottom coordinates inside the
      // client area.
      rect.Size -= new Size(1, 1);

      if (BevelStyle != BevelStyles.None)
      {
        Point p1 = rect.Location;
        Point p2 = rect.Location + rect.Size;
        int captionLeftMargin = GetCaptionLeftMargin();
        int captionRightMargin = GetCaptionRightMargin(g);

        int captionHeight2 = GetCaptionHeight();
        int heightY;

        int heightY2 = 4;

        if (doubleLine)
        {
          heightY = captionHeight2 / 2 + 2;
        }
        else
        {
          heightY = captionHeight2 / 2;
        }

        p1.Y += heightY;

        // layer3 draws the top and left edges and layer4 draws the bottom and right edges, so
        // which pens each style assigns decides whether the frame looks raised or lowered.
        Pen layer1 = SystemPens.ControlLightLight;
        Pen layer2 = SystemPens.ControlDark;
        Pen layer3 = Pens.Black;
        Pen layer4 = Pens.Black;

        switch (BevelStyle)
        {
          case BevelStyles.Flat:
            layer3 = layer2;
            layer4 = layer2;
            break;
          case BevelStyles.Single:
            layer3 = Pens.Black;
            layer4 = Pens.Black;
            break;
          case BevelStyles.Double:
            layer3 = Pens.Black;
            layer4 = Pens.Black;
            break;
          case BevelStyles.Lowered:
            layer3 = layer2;
            layer4 = layer1;
            break;
          case BevelStyles.Raised:
            layer3 = layer1;
            layer4 = layer2;
            break;
          case BevelStyles.DoubleLowered:
            layer3 = layer2;
            layer4 = layer1;
            break;
          case BevelStyles.DoubleRaised:
            layer3 = layer1;
            layer4 = layer2;
            break;
          case BevelStyles.FrameLowered:
            layer3 = layer2;
            layer4 = layer1;
            break;
          case BevelStyles.FrameRaised:
            layer3 = layer1;
            layer4 = layer2;
            break;
        }

        // The top edge is two segments, one from the left to the caption start and one from the
        // caption end to the right, so no line crosses the caption text.
        g.DrawLine(layer3,
          p1.X,
          p1.Y,
          p1.X + captionLeftMargin,
          p1.Y);

        g.DrawLine(layer3,
          p1.X + captionRightMargin,
          p1.Y,
          p2.X,
          p1.Y);

        if (doubleLine)
        {
          g.DrawLine(layer3,
            p1.X,
            p1.Y - heightY2,
            p1.X + captionLeftMargin,
            p1.Y - heightY2);

          g.DrawLine(layer3,
            p1.X + captionRightMargin,
            p1.Y - heightY2,
            p2.X,
            p1.Y - heightY2);
        }

        {
          // When collapsed, only the top caption lines are drawn and the sides and bottom are left
          // out.
          if (!IsCollapsed)
          {
            g.DrawLine(layer3,
              p1.X,
              p1.Y,
              p1.X,
              p2.Y);
            g.DrawLine(layer4,
              p1.X,
              p2.Y,
              p2.X,
              p2.Y);
            g.DrawLine(layer4,
              p2.X,
              p1.Y,
              p2.X,
              p2.Y);
          }
        }

        // These styles add a second frame inset by one pixel on every side.
        if (BevelStyle == BevelStyles.Double ||
          BevelStyle == BevelStyles.DoubleRaised ||
          BevelStyle == BevelStyles.DoubleLowered ||
          BevelStyle == BevelStyles.FrameLowered ||
          BevelStyle == BevelStyles.FrameRaised
          )
        {
          // Frame styles swap the pens for the inner pass, so the inner outline shades opposite to
          // the outer one and looks etched or embossed.
          if (BevelStyle == BevelStyles.FrameLowered ||
            BevelStyle == BevelStyles.FrameRaised)
          {
            Pen swap = layer3;
            layer3 = layer4;
            layer4 = swap;
          }

          p1.X += 1;
          p1.Y += 1;
          p2.X -= 1;
          p2.Y -= 1;

          g.DrawLine(layer3,
            p1.X,
            p1.Y,
            p1.X + captionLeftMargin,
            p1.Y);

          g.DrawLine(layer3,
            p1.X + captionRightMargin,
            p1.Y,
            p2.X,
            p1.Y);

          if (!IsCollapsed)
          {
            g.DrawLine(layer3,
              p1.X,
              p1.Y,
              p1.X,
              p2.Y);
            g.DrawLine(layer4,
              p1.X,
              p2.Y,
              p2.X,
              p2.Y);
            g.DrawLine(layer4,
              p2.X,
              p1.Y,
              p2.X,
              p2.Y);
          }

          if (doubleLine)
          {
            g.DrawLine(layer3,
              p1.X,
              p1.Y - heightY2,
              p1.X + captionLeftMargin,
              p1.Y - heightY2);

            g.DrawLine(layer3,
              p1.X + captionRightMargin,
              p1.Y - heightY2,
              p2.X,
              p1.Y - heightY2);
          }
        }
      }
    }

    /// <summary>
    /// The bevel is drawn before the caption so that the text and glyph are painted over the frame;
    /// base painting runs last.
    /// </summary>
    protected override void OnPaint(PaintEventArgs pe)
    {
      DrawBevel(pe.Graphics);

      DrawCaption(pe.Graphics);
      base.OnPaint(pe);
    }
  }
}
