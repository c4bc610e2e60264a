// Stand-in for the control suite's IValueList members (Infragistics.Win) that the grid's drop-down (part 014)
// implements, with the event type of its ListChanged event. IValueList itself is declared with the shared core.
using System;
using System.Drawing;

namespace Infragistics.Win
{
    public delegate void ValueListChangedEventHandler(object sender, ValueListChangedEventArgs e);

    public class ValueListChangedEventArgs : EventArgs
    {
    }

    public partial interface IValueList
    {
        event ValueListChangedEventHandler ListChanged;
        bool SortByValue { get; }
        void MoveNextItemPreviousItem(bool up);
        void Activate(IValueListOwner owner);
        void CloseUp();
        void DeActivate(IValueListOwner owner);
        string GetText(int index);
        string GetText(object val, ref int index);
        void ScrollPageUpPageDown(bool up);
        void MoveFirstItemLastItem(bool first);
        object GetValue(int index);
        object GetValue(string text, ref int index);
        object GetValue(string text, ref int index, int startIndex, bool partialMatch);
        bool IsDroppedDown { get; }
        void ResolveItemAppearance(int itemIndex, ref AppearanceData appearance, ref AppearancePropFlags requestedProps);
        int SelectedItemIndex { get; set; }
        int ItemCount { get; }
        bool DropDown(Rectangle rectMain, int index, string value);
        bool ShouldDisplayText { get; }
        bool ShouldDisplayImage { get; }
    }

    /// <summary>Editor-level event data for BeforeExitEditMode.</summary>
    public class BeforeExitEditModeEventArgs : System.ComponentModel.CancelEventArgs
    {
        public BeforeExitEditModeEventArgs(bool forceExit, bool cancellingEditOperation)
        {
            this.ForceExit = forceExit;
            this.CancellingEditOperation = cancellingEditOperation;
        }

        public bool ForceExit { get; private set; }

        public bool CancellingEditOperation { get; private set; }
    }

    public delegate void BeforeExitEditModeEventHandler(object sender, BeforeExitEditModeEventArgs e);
}
