/*
 * Holds the SR5500's instruments in an ArrayList that the constructor creates, and implements the
 * UnitList overrides by passing each call to that list. Internal members insert, remove, replace
 * and clear entries, and public members copy, enumerate and count them. The UpPtr setter ignores
 * whatever is assigned to it.
 */
using System;
using System.Collections;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;
using System.ComponentModel;

namespace Miroria.WirelessChEmulator
{
	[ClassInterface(ClassInterfaceType.None),EditorBrowsable(EditorBrowsableState.Advanced)]
	public class SR5500UnitList : UnitList, _SR5500UnitList
	{
        #region Ctor/Dtor

        internal SR5500UnitList()
        {
            // Every override dereferences List, so it must exist before any other member is
            // called.
            List = new ArrayList();
        }

        #endregion

        internal override void Clear()
        {
            base.List.Clear();
            return;
        }

        /// <summary>
        /// ArrayList.Insert accepts indexes from 0 to Count inclusive, so an insert at index Count
        /// appends the instrument.
        /// </summary>
        internal override void Insert(int index, Instrument val)
        {
            base.List.Insert(index, val);
            return;
        }

        internal override void Remove(Instrument obj)
        {
            // Removes only the first matching entry, and does nothing if the instrument is not in
            // the list.
            base.List.Remove(obj);
            return;
        }

        internal override void RemoveAt(int index)
        {
            base.List.RemoveAt(index);
            return;
        }

        internal override Instrument this[int index]
        {
            // The index must already exist, from 0 to Count-1, or ArrayList throws
            // ArgumentOutOfRangeException.
            set { base.List[index] = value; }
        }

        #region  accessors

        internal override object UpPtr
        {
            get
            {
                return _upPtr;
            }

            // The assigned value is discarded, so UpPtr keeps returning the existing _upPtr.
            set { return; }
        }

        #endregion
        #region Instrument list copy interface

        //------------------------------------------------------------------

        /// <summary>This method copies the InstrumentList into parameter <i>myArr</i> using an
        /// arbitrary index. </summary>
        /// <param name="myArr">This parameter takes <b>System.Array</b>.</param>
        /// <param name="index">Takes an Int32.</param>
        /// <returns>Returns Void.</returns>
        //------------------------------------------------------------------ 
        public override void CopyTo(Array myArr, int index)
        {
            // Copies in list order starting at myArr[index]; for example, three instruments with
            // index 2 fill positions 2, 3 and 4. SetValue throws if the array is too short.
            int Cntr = 0;
            while (Cntr < List.Count)
            {
                myArr.SetValue(List[Cntr], index);
                index++;
                Cntr++;
            }
        }


        //------------------------------------------------------------------

        /// <summary>This method returns an enumerator over the instruments in the InstrumentList.</summary>
        /// <returns>Returns IEnumerator.</returns>
        //------------------------------------------------------------------ 
        public override IEnumerator GetEnumerator()
        {
            // The enumerator walks this object's underlying List.
            return new ArrayListEnumerator(List);
        }


        [return: MarshalAs(UnmanagedType.VariantBool)]
        public override bool get_IsSynchronized()
        {
            return false;
        }
        public override object SyncRoot
        {
            get
            {
                // No separate lock object exists, so callers that synchronize lock on the list
                // itself.
                return this;
            }
        }
        //------------------------------------------------------------------

        /// <summary>This method returns the number of Instruments in the InstrumentList.</summary>
        /// <returns>Returns Int32</returns>
        //------------------------------------------------------------------ 


        public override int get_Count()
        {
            return List.Count;
        }
        #endregion

    }
}
