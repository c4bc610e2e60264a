/*
 * Holds the paths of one SR5500 channel in an ArrayList created by the constructor, with a
 * write-only indexer, element-by-element copying and enumeration through ArrayListEnumerator. The
 * owner is kept as an SR5500ChannelObj, and Count for driver code comes from ListCountExtensions
 * over get_Count.
 */
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator
{
    [ClassInterface(ClassInterfaceType.None), EditorBrowsable(EditorBrowsableState.Never)]
    public class SR5500PathList : PathList, _SR5500PathList
    {
        internal override PathObj this[int index]
        {
            set
            {
                // ArrayList lets only existing slots be replaced, so an index outside 0 to Count -
                // 1 throws ArgumentOutOfRangeException.
                this.List[index] = value;
                return;
            }
        }

        internal SR5500PathList()
        {
            this.List = new ArrayList();
        }

        internal override object UpPtr
        {
            set
            {
                // Any value that is not an SR5500ChannelObj is stored as null.
                _upPtr = value as SR5500ChannelObj;
                return;
            }
            get
            {
                return _upPtr;
            }
        }

        public override void CopyTo(System.Array myArr, int index)
        {
            for (int i = 0; i < this.List.Count; i++)
            {
                // index advances once per element, so three paths copied at index 2 fill slots 2,
                // 3 and 4.
                myArr.SetValue(this.List[i], index++);
            }
        }

        public override System.Collections.IEnumerator GetEnumerator()
        {
            return new ArrayListEnumerator(this.List);
        }

        [return: MarshalAs(UnmanagedType.VariantBool)]
        public override bool get_IsSynchronized() { return false; }
        public override object SyncRoot
        {
            get
            {
                return this;
            }
        }
        public override int get_Count()
        {
            return this.List.Count;

        }

    }
}
