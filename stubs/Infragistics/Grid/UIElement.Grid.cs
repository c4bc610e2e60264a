// Stand-in members of the control suite's UIElement (Infragistics.Win) that only the grid (part 014) overrides.
using System;
using Infragistics.Shared;

namespace Infragistics.Win
{
    public abstract partial class UIElement
    {
        /// <summary>Whether a descendant search for the given type and contexts goes on below this element.</summary>
        protected virtual bool ContinueDescendantSearch(Type type, object[] contexts) { return true; }

        protected virtual bool DrawsFocusRect { get { return false; } }

        protected virtual void DrawFocus(ref UIElementDrawParams drawParams) { }

        protected virtual void OnBeforeDraw() { }

        protected virtual void OnAfterDraw(ref UIElementDrawParams drawParams) { }

        protected virtual void OnCaptureAborted() { }

        protected virtual bool SupportsVerticalMousePanning { get { return false; } }

        protected virtual bool SupportsHorizontalMousePanning { get { return false; } }

        protected virtual void OnMousePanVertical(int delta) { }

        protected virtual void OnMousePanHorizontal(int delta) { }

        /// <summary>The selectable item this element shows; by default its parent's.</summary>
        public virtual ISelectableItem SelectableItem
        {
            get { return this.Parent == null ? null : this.Parent.SelectableItem; }
        }
    }

    public abstract partial class AdjustableUIElement
    {
        public virtual bool SupportsLeftRightAdjustmentsFromPoint(System.Drawing.Point point)
        {
            return this.SupportsLeftRightAdjustmentsFromRightBorder;
        }

        public virtual bool SupportsUpDownAdjustmentsFromPoint(System.Drawing.Point point)
        {
            return this.SupportsUpDownAdjustmentsFromBottomBorder;
        }
    }

    public abstract partial class ControlUIElementBase
    {
        /// <summary>The key mappings of the control; none by default.</summary>
        protected virtual KeyActionMappingsBase KeyActionMappings { get { return null; } }

        /// <summary>The control's state bits that the key mappings test.</summary>
        protected virtual long CurrentState { get { return 0; } }

        protected virtual bool PerformKeyAction(Enum actionCode, bool shiftKeyDown, bool ctlKeyDown) { return false; }

        public virtual bool IsPrint { get { return false; } }
    }
}
