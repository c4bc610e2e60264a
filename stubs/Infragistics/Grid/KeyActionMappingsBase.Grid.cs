// Stand-in for the control suite's key action mapping types (Infragistics.Win) that the grid and its combo (part 014)
// derive from: a list of key → action mappings, each valid in some control states and with some special keys.
using System;
using System.Collections;
using System.Windows.Forms;

namespace Infragistics.Win
{
    [Flags]
    public enum SpecialKeys
    {
        None = 0,
        Shift = 1,
        Ctrl = 2,
        Alt = 4,
    }

    public abstract class KeyActionMappingBase
    {
        protected KeyActionMappingBase(Keys keyCode, Enum actionCode, long stateDisallowed, long stateRequired,
            SpecialKeys specialKeysDisallowed, SpecialKeys specialKeysRequired)
        {
            this.KeyCode = keyCode;
            this.ActionCode = actionCode;
            this.StateDisallowed = stateDisallowed;
            this.StateRequired = stateRequired;
            this.SpecialKeysDisallowed = specialKeysDisallowed;
            this.SpecialKeysRequired = specialKeysRequired;
        }

        public Keys KeyCode { get; set; }
        public Enum ActionCode { get; set; }
        public long StateDisallowed { get; set; }
        public long StateRequired { get; set; }
        public SpecialKeys SpecialKeysDisallowed { get; set; }
        public SpecialKeys SpecialKeysRequired { get; set; }

        /// <summary>True when the key (with modifiers) and the current state meet this mapping's conditions.</summary>
        public bool Matches(Keys keyData, long currentState)
        {
            if ((keyData & Keys.KeyCode) != this.KeyCode)
                return false;
            SpecialKeys special = SpecialKeys.None;
            if ((keyData & Keys.Shift) != 0) special |= SpecialKeys.Shift;
            if ((keyData & Keys.Control) != 0) special |= SpecialKeys.Ctrl;
            if ((keyData & Keys.Alt) != 0) special |= SpecialKeys.Alt;
            return (special & this.SpecialKeysDisallowed) == 0
                && (special & this.SpecialKeysRequired) == this.SpecialKeysRequired
                && (currentState & this.StateDisallowed) == 0
                && (currentState & this.StateRequired) == this.StateRequired;
        }
    }

    public abstract class KeyActionMappingsBase : IEnumerable
    {
        private readonly ArrayList list;

        protected KeyActionMappingsBase(int initialCapacity)
        {
            this.list = new ArrayList(initialCapacity);
        }

        public int Count { get { return this.list.Count; } }

        public KeyActionMappingBase this[int index] { get { return (KeyActionMappingBase)this.list[index]; } }

        protected ArrayList List { get { return this.list; } }

        protected object GetItem(int index) { return this.list[index]; }

        public void CopyTo(Array array, int index) { this.list.CopyTo(array, index); }

        public int Add(KeyActionMappingBase mapping) { return this.list.Add(mapping); }

        public void Remove(KeyActionMappingBase mapping) { this.list.Remove(mapping); }

        public void Clear() { this.list.Clear(); }

        public abstract void LoadDefaultMappings();

        public bool IsKeyMapped(Keys keyData, long currentState)
        {
            foreach (KeyActionMappingBase mapping in this.list)
                if (mapping.Matches(keyData, currentState))
                    return true;
            return false;
        }

        public IEnumerator GetEnumerator() { return this.list.GetEnumerator(); }
    }
}
