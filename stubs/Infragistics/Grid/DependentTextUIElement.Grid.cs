// Stand-in for the control suite's element types (Infragistics.Win) that only the grid (part 014) uses:
// DependentTextUIElement with its IUIElementTextProvider, DropDownButtonUIElement and ExpansionIndicatorUIElement.
using System.Drawing.Text;
using System.Drawing;

namespace Infragistics.Win
{
    /// <summary>Supplies the text and text layout of a DependentTextUIElement.</summary>
    public interface IUIElementTextProvider
    {
        string GetText(DependentTextUIElement element);
        bool IsMultiLine(DependentTextUIElement element);
        bool WrapText(DependentTextUIElement element);
        void GetTextPadding(DependentTextUIElement element, ref Size padding);
        bool IsVertical(DependentTextUIElement element);
        void AdjustTextDisplayRect(DependentTextUIElement element, ref Rectangle rect);
        HotkeyPrefix HotkeyPrefix(DependentTextUIElement element);
    }

    /// <summary>A text element whose text and layout come from its provider each time they are read.</summary>
    public class DependentTextUIElement : TextUIElementBase
    {
        private IUIElementTextProvider provider;

        public DependentTextUIElement(UIElement parent, IUIElementTextProvider provider) : base(parent, null)
        {
            this.provider = provider;
        }

        public void InitProvider(IUIElementTextProvider provider) { this.provider = provider; }

        public IUIElementTextProvider Provider
        {
            get { return this.provider; }
            set { this.provider = value; }
        }

        public override string Text
        {
            get { return this.provider == null ? string.Empty : this.provider.GetText(this); }
            set { }
        }

        public override bool MultiLine
        {
            get { return this.provider != null && this.provider.IsMultiLine(this); }
            set { }
        }

        public override bool WrapText
        {
            get { return this.provider != null && this.provider.WrapText(this); }
            set { }
        }

        public override bool Vertical
        {
            get { return this.provider != null && this.provider.IsVertical(this); }
            set { }
        }

        public override HotkeyPrefix HotkeyPrefix
        {
            get { return this.provider == null ? System.Drawing.Text.HotkeyPrefix.None : this.provider.HotkeyPrefix(this); }
            set { }
        }

        public override Size Padding
        {
            get
            {
                Size padding = Size.Empty;
                if (this.provider != null)
                    this.provider.GetTextPadding(this, ref padding);
                return padding;
            }
            set { }
        }
    }

    public class DropDownButtonUIElement : ButtonUIElementBase
    {
        public DropDownButtonUIElement(UIElement parent) : base(parent) { }

        public override UIElementButtonStyle ButtonStyle { get { return UIElementButtonStyle.Default; } }
    }

    /// <summary>The plus/minus box that opens or closes something; a click toggles it when it can expand.</summary>
    public abstract class ExpansionIndicatorUIElement : UIElement
    {
        protected ExpansionIndicatorUIElement(UIElement parent) : base(parent) { }

        public abstract bool IsOpen { get; }

        protected virtual bool CanExpand { get { return true; } }

        protected abstract void Toggle();

        protected override void OnClick()
        {
            if (this.CanExpand)
                this.Toggle();
        }
    }
}
