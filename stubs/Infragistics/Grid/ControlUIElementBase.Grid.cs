// Stand-in members of the control suite's ControlUIElementBase (Infragistics.Win) that the grid (part 014) uses.
using System;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public abstract partial class ControlUIElementBase
    {
        protected ControlUIElementBase(System.Windows.Forms.Control control, IUltraControl ultraControl, bool hookEvents)
            : this(control, ultraControl) { }

        /// <summary>The key mappings of the control; none by default.</summary>
        protected virtual KeyActionMappingsBase KeyActionMappings { get { return null; } }

        /// <summary>The control's state bits that the key mappings test.</summary>
        protected virtual long CurrentState { get { return 0; } }

        protected virtual bool PerformKeyAction(Enum actionCode, bool shiftKeyDown, bool ctlKeyDown) { return false; }

        public virtual bool IsPrint { get { return false; } }
    }
}
