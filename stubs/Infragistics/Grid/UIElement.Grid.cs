// Stand-in members of the control suite's UIElement (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Drawing;
using System.Windows.Forms;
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

        public void VerifyChildElements(ControlUIElementBase controlElement, bool recursive)
        {
            this.VerifyChildElements(recursive);
        }

        public void Invalidate(bool invalidateChildren)
        {
            this.Invalidate();
        }

        /// <summary>The working area of the screen that holds the rectangle.</summary>
        public static System.Drawing.Rectangle GetDeskTopWorkArea(System.Drawing.Rectangle rect)
        {
            return System.Windows.Forms.Screen.FromRectangle(rect).WorkingArea;
        }

        /// <summary>Moves the element, and with <paramref name="recursive"/> its descendants, by the offsets.</summary>
        public void Offset(int dx, int dy, bool recursive)
        {
            System.Drawing.Rectangle r = this.Rect;
            r.Offset(dx, dy);
            this.Rect = r;
            if (recursive && this.ChildElements != null)
                foreach (UIElement child in this.ChildElements)
                    child.Offset(dx, dy, true);
        }

        /// <summary>The area inside the borders that children are clipped to.</summary>
        public System.Drawing.Rectangle ClipRectChildren { get { return this.RectInsideBorders; } }

        public bool PointInElement(System.Drawing.Point point) { return this.Rect.Contains(point); }

        /// <summary>The selectable item this element shows; by default its parent's.</summary>
        public virtual ISelectableItem SelectableItem
        {
            get { return this.Parent == null ? null : this.Parent.SelectableItem; }
        }
    }
}
