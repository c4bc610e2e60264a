// Stand-in members of the control suite's UIElementsCollection (Infragistics.Win) that the grid (part 014) uses.
using System;

namespace Infragistics.Win
{
    public partial class UIElementsCollection
    {
        public UIElementsCollection() { }

        public UIElementsCollection(int initialCapacity) { }
    }
}
