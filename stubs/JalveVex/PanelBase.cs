// Stand-in for the missing PanelBase of JalveVex.Windows.Forms.Magnetic: the collapsible,
// bevelled panel that MagneticGroupBox derives from. Only the members MagneticGroupBox uses.
namespace JalveVex.Windows.Forms.Magnetic
{
  using System.ComponentModel;
  using System.Drawing;
  using System.Windows.Forms;

  public abstract class PanelBase : Panel
  {
    private bool allowCollapse;
    private bool isCollapsed;
    private int expandedHeight;
    private BevelStyles bevelStyle = BevelStyles.Single;

    [Category("Behavior")]
    [DefaultValue(false)]
    public bool AllowCollapse
    {
      get { return allowCollapse; }
      set { allowCollapse = value; Invalidate(); }
    }

    [Category("Behavior")]
    [DefaultValue(false)]
    public bool IsCollapsed
    {
      get { return isCollapsed; }
      set
      {
        if (isCollapsed == value)
          return;
        // Collapsing keeps only the caption; expanding gives back the height it had.
        if (value)
        {
          expandedHeight = Height;
          Height = GetCaptionHeight();
        }
        else
          Height = expandedHeight;
        isCollapsed = value;
        Invalidate();
      }
    }

    [Category("Appearance")]
    [DefaultValue(BevelStyles.Single)]
    public BevelStyles BevelStyle
    {
      get { return bevelStyle; }
      set { bevelStyle = value; Invalidate(); }
    }

    protected int GetCaptionHeight()
    {
      return Font.Height + 4;
    }

    protected override void OnMouseDown(MouseEventArgs e)
    {
      // A click on the caption toggles the panel where collapsing is allowed.
      if (allowCollapse && e.Y < GetCaptionHeight())
        IsCollapsed = !isCollapsed;
      base.OnMouseDown(e);
    }
  }
}
