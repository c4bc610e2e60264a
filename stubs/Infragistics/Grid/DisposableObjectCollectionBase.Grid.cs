// Stand-in members of the control suite's DisposableObjectCollectionBase (Infragistics.Shared) that the grid (part 014) uses.
using System;
using System.Collections;

namespace Infragistics.Shared
{
    /// <summary>Count and search over the items of a collection derived from this class.</summary>
    public abstract partial class DisposableObjectCollectionBase
    {
        public int Count
        {
            get
            {
                ICollection collection = this as ICollection;
                return collection == null ? 0 : collection.Count;
            }
        }

        public bool Contains(object item) { return this.IndexOf(item) >= 0; }

        public int IndexOf(object item)
        {
            IEnumerable items = this as IEnumerable;
            int index = 0;
            if (items != null)
                foreach (object o in items)
                {
                    if (Equals(o, item))
                        return index;
                    index++;
                }
            return -1;
        }
    }
}
