/*
 * Path list of one TAS4500 channel, backed by an ArrayList created in the constructor, with
 * COM-visible copy, enumeration, count and synchronization members.
 */
namespace Miroria.WirelessChEmulator
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.Framework;

    [ClassInterface(ClassInterfaceType.None), EditorBrowsable(EditorBrowsableState.Never)]
    public class TAS4500PathList : PathList, _TAS4500PathList
    {
        internal TAS4500PathList()
        {
            this.List = new ArrayList();
        }

        internal override PathObj this[int index]
        {
			set
            {
                this.List[index] = value;
            }
        }

		/// <summary>
		/// The setter keeps the value only if it is a TAS4500ChannelObj; any other object stores
		/// null.
		/// </summary>
		internal override object UpPtr
        {
            get
            {
                return _upPtr;
            }
			set
            {
                _upPtr = value as TAS4500ChannelObj;
            }
        }

        /// <summary>
        /// Copies items in list order into consecutive slots starting at index: three paths with
        /// index 2 fill slots 2, 3 and 4, so the array needs room for them.
        /// </summary>
        public override void CopyTo(Array myArr, int index)
        {
            for (int i = 0; i < this.List.Count; i++)
            {
                myArr.SetValue(this.List[i], index);
                index++;
            }
        }

        public override IEnumerator GetEnumerator()
        {
            return new ArrayListEnumerator(this.List);
        }

        /// <summary>
        /// Reports the list as not synchronized; SyncRoot returns the list itself for callers that
        /// lock around access.
        /// </summary>
        [return: MarshalAs(UnmanagedType.VariantBool)]
        public override bool get_IsSynchronized()
        {
            return false;
        }
        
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
