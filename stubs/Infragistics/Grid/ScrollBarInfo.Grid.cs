// Stand-in for the control suite's scroll bar types (Infragistics.Win.UltraWinScrollBar) that the grid (part 014) uses:
// ScrollBarInfo (the scroll bar's state), ScrollBarUIElement (its element) and ScrollBarLook. Only the members 014 calls.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinScrollBar
{
    public class ScrollBarLook : Infragistics.Shared.SubObjectBase
    {
        public AppearancesCollection Appearances { get; private set; }

        public void InitializeAppearances(AppearancesCollection appearances) { this.Appearances = appearances; }
    }

    /// <summary>Value, range and visibility of one scroll bar; raises Scroll when the value is moved by Scroll().</summary>
    public class ScrollBarInfo : IDisposable
    {
        private readonly Control control;
        private readonly Orientation orientation;
        private int minimum, maximum = 100, value, smallChange = 1, largeChange = 10;
        private bool enabled = true, visible = true;

        public ScrollBarInfo(Control control, Orientation orientation, AppearancesCollection appearances)
        {
            this.control = control;
            this.orientation = orientation;
        }

        public event ScrollEventHandler Scroll;

        public event EventHandler ValueChanged;

        public Orientation Orientation { get { return this.orientation; } }
        public int Minimum { get { return this.minimum; } set { this.minimum = value; } }
        public int Maximum { get { return this.maximum; } set { this.maximum = value; } }
        public int SmallChange { get { return this.smallChange; } set { this.smallChange = value; } }
        public int LargeChange { get { return this.largeChange; } set { this.largeChange = value; } }
        public bool Enabled { get { return this.enabled; } set { this.enabled = value; } }
        public bool EnabledResolved { get { return this.enabled && (!this.AutoDisable || this.maximum > this.minimum); } }
        public bool Visible { get { return this.visible; } set { this.visible = value; } }
        public bool AutoDisable { get; set; }
        public bool PriorityScrolling { get; set; }
        public bool IsThumbInDrag { get; set; }
        public ScrollBarLook ScrollBarLook { get; set; }

        public int Value
        {
            get { return this.value; }
            set
            {
                int newValue = Math.Max(this.minimum, Math.Min(this.maximum, value));
                if (newValue == this.value)
                    return;
                this.value = newValue;
                if (this.ValueChanged != null)
                    this.ValueChanged(this, EventArgs.Empty);
            }
        }

        public void Show() { this.visible = true; }
        public void Hide() { this.visible = false; }
        public void CancelScroll(bool restoreValue) { this.IsThumbInDrag = false; }

        public void Dispose() { this.Scroll = null; this.ValueChanged = null; }
    }

    public class ScrollBarUIElement : UIElement
    {
        private ScrollBarInfo scrollBarInfo;

        public ScrollBarUIElement(UIElement parent, ScrollBarInfo scrollBarInfo) : base(parent)
        {
            this.scrollBarInfo = scrollBarInfo;
        }

        public ScrollBarInfo ScrollBarInfo { get { return this.scrollBarInfo; } }

        public void Reset(ScrollBarInfo scrollBarInfo)
        {
            this.scrollBarInfo = scrollBarInfo;
            this.DirtyChildElements();
        }
    }
}
