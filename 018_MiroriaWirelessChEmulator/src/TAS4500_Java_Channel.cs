/*
 * Channel list and channel object for the TAS4500. Every change to the list (clearing, inserting
 * or removing) is first applied to the ArrayList and then pushed to the instrument through
 * ConfigureChannels on the owning TAS4500. If that call throws, the list is put back and the same
 * exception object is thrown again. Each channel object holds its own path list, points up to its
 * instrument and records a last good output level.
 */
namespace Miroria.WirelessChEmulator
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using Miroria.WirelessChEmulator.Framework;

    [ClassInterface(ClassInterfaceType.None), EditorBrowsable(EditorBrowsableState.Never)]
    public class TAS4500ChannelList : ChannelList, _TAS4500ChannelList
    {
        internal TAS4500ChannelList()
        {
            this.List = new ArrayList();
        }

		/// <summary>
		/// A shallow clone is taken before clearing, so on failure the list is replaced by the same
		/// channel objects in their old order.
		/// </summary>
		internal override void Clear()
        {
            Exception refReason = null;
            ArrayList refList = null;
            TAS4500 instrument = null;
            refList = null;
            refReason = null;
            
			// UpPtr must already hold the owning TAS4500, since ConfigureChannels is called
			// through it.
			instrument = this._upPtr as TAS4500;
            refList = (ArrayList) this.List.Clone();
            
			this.List.Clear();
            
			try
            {
                instrument.ConfigureChannels();
            }
            catch (Exception exception)
            {
                refReason = exception;
                this.List = refList;
                throw refReason;
            }
        }

		/// <summary>
		/// On failure the entry just inserted is removed again by index, leaving the list as it
		/// was.
		/// </summary>
		internal override void Insert(int index, ChannelObj val)
        {
            Exception refReason = null;
            TAS4500 instrument = null;
			refReason = null;
            instrument = this._upPtr as TAS4500;
            this.List.Insert(index, val);
            
			try
            {
                instrument.ConfigureChannels();
            }
            catch (Exception exception)
            {
                refReason = exception;
                this.List.RemoveAt(index);
                throw refReason;
            }
        }

		/// <summary>
		/// On failure the object is added back at the end, not at its old position: removing B from
		/// A, B, C and then failing leaves A, C, B.
		/// </summary>
		internal override void Remove(ChannelObj obj)
        {
            Exception refReason = null;
            TAS4500 instrument = null;
			refReason = null;
            
			instrument = this._upPtr as TAS4500;
            this.List.Remove(obj);
            
			try
            {
                instrument.ConfigureChannels();
            }
            catch (Exception exception)
            {
                refReason = exception;
                this.List.Add(obj);
                throw refReason;
            }
        }

		/// <summary>
		/// The removed object is kept so that a failed reconfiguration can reinsert it at the same
		/// index, restoring the exact order.
		/// </summary>
		internal override void RemoveAt(int index)
        {
            Exception refReason = null;
            object refOldObj = null;
            TAS4500 instrument = null;
			refOldObj = null;
            refReason = null;
            instrument = this._upPtr as TAS4500;
            refOldObj = this.List[index];
            this.List.RemoveAt(index);
            try
            {
                instrument.ConfigureChannels();
            }
            catch (Exception exception)
            {
                refReason = exception;
                this.List.Insert(index, refOldObj);
                throw refReason;
            }
        }

        internal override ChannelObj this[int index]
        {
			set
            {
                this.List[index] = value;
            }
        }
        
		/// <summary>
		/// The setter keeps the value only if it is a TAS4500; any other value stores null.
		/// </summary>
		internal override object UpPtr
        {
            get
            {
                return _upPtr;
            }
			set
            {
                _upPtr = value as TAS4500;
            }
        }

        /// <summary>
        /// Fills myArr from slot index onward in list order, one slot per channel.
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

    [ClassInterface(ClassInterfaceType.None)]
    public class TAS4500ChannelObj : ChannelObj, _TAS4500ChannelObj
    {
        internal PathList _paths;
        public bool isInRecursiveMode;
        /// <summary>
        /// Backing field for lastGoodOPLevel, which reads and writes it with no checks.
        /// </summary>
        internal double _lastGoodOPLevel;
        
		internal override object UpPtr
        {
            get
            {
                return (_upPtr as TAS4500);
            }
        }

		public virtual double lastGoodOPLevel
        {
			get
			{
				return _lastGoodOPLevel;
			}
			set
			{
				_lastGoodOPLevel = value;
			}
        }

        /// <summary>
        /// Does nothing for this channel type.
        /// </summary>
        public override void ConfigurePaths()
        {
        }
        
		public override DriverRangeChecker RangeChecker
        {
            get
            {
                return _channelrangechecker;
            }
        }
    }
}
