// Stand-in members of the control suite's TextUIElementBase (Infragistics.Win) that the grid (part 014) uses.
using System;

namespace Infragistics.Win
{
    public abstract partial class TextUIElementBase
    {
        protected TextUIElementBase(UIElement parent) : this(parent, null) { }
    }
}
