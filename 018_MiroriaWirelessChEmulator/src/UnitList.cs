/*
 * Keeps a suite's instruments in an ArrayList and exposes them to COM as an ICollection. get_Count
 * and get_IsSynchronized are the public forms, and the explicit ICollection members route to them.
 * Changes go through internal methods, and Add delegates to Insert at the end of the list.
 * Extension properties then give UnitList, ChannelList and PathList a Count for the driver's own
 * code.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator {
    [ClassInterface(ClassInterfaceType.None), EditorBrowsable(EditorBrowsableState.Never)]
    public partial class UnitList : ICollection, _UnitList { 
        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }

        /// <summary>
        /// The constructor leaves this unset, so it must be assigned before any member that reads
        /// it is called.
        /// </summary>
        internal ArrayList List;
        internal object _upPtr = null;                      // user's pointer

        internal UnitList() 
        { 
        }

        public virtual void CopyTo(Array myArr, int index)
        {
            List.CopyTo(myArr, index);
        }

        public virtual IEnumerator GetEnumerator()
        {
            return new ArrayListEnumerator(List);
        }

        [return: MarshalAs(UnmanagedType.VariantBool)]
        public virtual bool get_IsSynchronized()
        {
            return false;
        }

        public virtual object SyncRoot
        {
            get { return this; }
        }

        public virtual int get_Count()
        {
            return List.Count;
        }

        /// <summary>
        /// Because Count is implemented explicitly, code holding a UnitList-typed reference cannot
        /// use Count directly, which is why the extension below supplies it.
        /// </summary>
        int ICollection.Count
        {
            get { return get_Count(); }
        }

        bool ICollection.IsSynchronized
        {
            get { return get_IsSynchronized(); }
        }

        internal void Add(Instrument val)
        {
            // Going through the virtual Insert means that a subclass overriding Insert also
            // changes Add.
            Insert(List.Count, val);
        }

        internal virtual void Clear()
        {
            List.Clear();
        }

        internal virtual void Insert(int index, Instrument val)
        {
            List.Insert(index, val);
        }

        internal virtual void Remove(Instrument obj)
        {
            // ArrayList.Remove drops the first equal element and does nothing when there is none.
            List.Remove(obj);
        }

        internal virtual void RemoveAt(int index)
        {
            List.RemoveAt(index);
        }

        internal virtual Instrument this[int index]
        {
            get { return List[index] as Instrument; }
            set { List[index] = value; }
        }

        internal virtual object UpPtr
        {
            get { return _upPtr; }
            set { _upPtr = value; }
        }
    }
}

namespace Miroria.WirelessChEmulator {
    /// <summary>
    /// The lists publish their size as get_Count() for COM; this gives the driver's own code the
    /// Count property form it uses.
    /// </summary>
    internal static class ListCountExtensions {
        extension(UnitList list) {
            internal int Count => list.get_Count();
        }

        extension(ChannelList list) {
            internal int Count => list.get_Count();
        }

        extension(PathList list) {
            internal int Count => list.get_Count();
        }
    }
}
