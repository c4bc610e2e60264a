// Stand-in member of the control suite's IUltraControlElement (Infragistics.Win) that the grid's combo (part 014) implements.
namespace Infragistics.Win
{
    public partial interface IUltraControlElement
    {
        ControlUIElementBase MainUIElement { get; }
    }
}
