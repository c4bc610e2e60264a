// Stand-in for the control suite's selection interfaces (Infragistics.Win / Infragistics.Shared) that the grid (part 014)
// implements and calls. Only the members 014 implements or calls.
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Shared
{
    public interface ISelectableItem
    {
        bool IsSelected { get; }
        bool IsSelectable { get; }
        bool IsDraggable { get; }
    }
}

namespace Infragistics.Win
{
    public interface ISelectionManager
    {
        bool ActivateItem(ISelectableItem item);
        void ClearInitialSelection();
        void DoDragScrollHorizontal(int offset);
        bool DoesDragNeedScrollHorizontal(Point pt, ref int offset);
        bool DoesDragNeedScrollVertical(Point pt, ref int offset);
        void DoDragScrollVertical(int offset);
        void EnterSnakingMode(ISelectableItem item);
        Control GetControl();
        ISelectableItem GetPivotItem(ISelectableItem item);
        ISelectionStrategy GetSelectionStrategy(ISelectableItem item);
        bool IsItemSelectableWithCurrentSelection(ISelectableItem item);
        bool IsMaxSelectedItemsExceeded(ISelectableItem item);
        ISelectableItem ItemNearestPoint(Point pt, ISelectableItem item);
        void OnDragEnd(bool reason);
        void OnDragMove(ref MouseMessageInfo msg);
        bool OnDragStart(ISelectableItem item, Point mouseDownPoint);
        void OnMouseUp(ref MouseMessageInfo msg);
        bool SelectItem(ISelectableItem item, bool deselectAllFirst);
        bool SelectRange(ISelectableItem item, bool clearTopItemSelection);
        void SetInitialSelection(ISelectableItem item);
        void SetPivotItem(ISelectableItem item, bool setActive);
        void TranslateItem(ref ISelectableItem item);
        bool UnselectItem(ISelectableItem item, bool setActive);
        bool UnselectRange(ISelectableItem item, bool clearTopItemSelection);
    }

    public interface ISelectionStrategy
    {
        bool IsSingleSelect { get; }
        bool IsMultiSelect { get; }
        bool CanItemBeNavigatedTo(ISelectableItem item, bool shiftKeyDown, bool ctrlKeyDown);
        bool ProcessKeyBoardItem(ISelectableItem item, bool shiftKeyDown, bool ctrlKeyDown, bool selectIsTransparent);
    }

    /// <summary>How a selection strategy lets items be selected: one, many or none.</summary>
    public abstract class SelectionStrategyBase : ISelectionStrategy
    {
        private readonly ISelectionManager manager;

        protected SelectionStrategyBase(ISelectionManager manager)
        {
            this.manager = manager;
        }

        public ISelectionManager SelectionManager { get { return this.manager; } }

        public virtual bool IsSingleSelect { get { return false; } }

        public virtual bool IsMultiSelect { get { return false; } }

        public virtual bool CanItemBeNavigatedTo(ISelectableItem item, bool shiftKeyDown, bool ctrlKeyDown)
        {
            return item != null && item.IsSelectable;
        }

        /// <summary>Selects the item reached with the keyboard: alone, or added to the selection with Ctrl or Shift when many may be selected.</summary>
        public virtual bool ProcessKeyBoardItem(ISelectableItem item, bool shiftKeyDown, bool ctrlKeyDown, bool selectIsTransparent)
        {
            if (item == null || !item.IsSelectable || selectIsTransparent)
                return false;
            if (this.IsMultiSelect && shiftKeyDown)
                return this.manager.SelectRange(item, !ctrlKeyDown);
            if (this.IsMultiSelect && ctrlKeyDown)
                return this.manager.ActivateItem(item);
            if (this.IsSingleSelect || this.IsMultiSelect)
                return this.manager.SelectItem(item, true);
            return this.manager.ActivateItem(item);
        }
    }

    public class SelectionStrategyNone : SelectionStrategyBase
    {
        public SelectionStrategyNone(ISelectionManager manager) : base(manager) { }
    }

    public class SelectionStrategySingle : SelectionStrategyBase
    {
        public SelectionStrategySingle(ISelectionManager manager) : base(manager) { }
        public override bool IsSingleSelect { get { return true; } }
    }

    public class SelectionStrategySingleAutoDrag : SelectionStrategySingle
    {
        public SelectionStrategySingleAutoDrag(ISelectionManager manager) : base(manager) { }
    }

    public class SelectionStrategyExtended : SelectionStrategyBase
    {
        public SelectionStrategyExtended(ISelectionManager manager) : base(manager) { }
        public override bool IsMultiSelect { get { return true; } }
    }

    public class SelectionStrategyExtendedAutoDrag : SelectionStrategyExtended
    {
        public SelectionStrategyExtendedAutoDrag(ISelectionManager manager) : base(manager) { }
    }
}
