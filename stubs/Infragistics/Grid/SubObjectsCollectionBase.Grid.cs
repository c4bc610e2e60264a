// Stand-in members of the control suite's SubObjectsCollectionBase (Infragistics.Shared) that the grid (part 014) uses.
using System;

namespace Infragistics.Shared
{
    public abstract partial class SubObjectsCollectionBase
    {
        public void CopyTo(Array array, int index)
        {
            if (this.Count > 0)
                this.List.CopyTo(array, index);
        }
    }
}
