/*
 * Defines the per-path object of a channel, the list that holds a channel's paths, and the
 * enumerator that both this list and ChannelList hand out. PathObj keeps its owning ChannelObj in
 * _upPtr and finds its own position by searching that channel's path list. A path must therefore
 * be added to that list, with its owner set, before PathIndex is read. PathList wraps an ArrayList
 * that starts out null and must be assigned before use; its members forward straight to that
 * ArrayList. Most PathObj parameters are virtual and throw FeatureAbsentException with the member
 * name.
 */
using System.Runtime.InteropServices;
using System;
using System.Collections.Specialized;
using System.Collections;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.RealTime;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator
{	
	/// <summary>
	/// Summary description for DriverPath.
	/// </summary>
	/// 
	// Describes the interface IDriverPath
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class PathObj : _PathObj
	{
		internal HybridDictionary paramDB;	// the hybrid dictionary of name-value pairs modified 
		internal ParamElement tmpParam;		// to store the driver parm retrieved from the db 
		internal DriverRangeChecker _pathrangechecker; // the parm range checker
		internal object _upPtr;			// unmanaged pointer this class wraps		
		internal int externalPathIndex;	// stores the path index in the external path array in channel

		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool pathInfoIncluded;	// Used to indicate whether the path matches the 
		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool IsDirty;			// state of the param in the db ... dirty/notdirty		

		/// <summary>
		/// Each stub member of PathObj calls this with its own name; for example, reading Delay
		/// throws FeatureAbsentException with "Delay".
		/// </summary>
		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Constructor
		internal PathObj()
		{
			
		}

        /// <summary>
        /// Virtual, so a derived class can turn the string received for parameter P into a value.
        /// Here it throws, and the return is never reached.
        /// </summary>
        public virtual object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str)
        {
            NotImplemented("ConvertCmdRcvd");
            return default(object);
        }

        public virtual void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P)
        {
            NotImplemented("CreateCmd");
        }

        public virtual string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P)
        {
            NotImplemented("CreateRcvCmd");
            return default(string);
        }

        public virtual double Delay
        {
            get { NotImplemented("Delay"); return default(double); }
            set { NotImplemented("Delay"); }
        }

        public virtual DelayModeType DelayMode
        {
            get { NotImplemented("DelayMode"); return default(DelayModeType); }
            set { NotImplemented("DelayMode"); }
        }

        public virtual double DelayOscAmpl
        {
            get { NotImplemented("DelayOscAmpl"); return default(double); }
            set { NotImplemented("DelayOscAmpl"); }
        }

        public virtual double DelayOscFreq
        {
            get { NotImplemented("DelayOscFreq"); return default(double); }
            set { NotImplemented("DelayOscFreq"); }
        }

        public virtual void ExposeAllParams()
        {
            NotImplemented("ExposeAllParams");
        }

        public virtual void ExposeDirtyParams()
        {
            NotImplemented("ExposeDirtyParams");
        }

        /// <summary>
        /// Read-only, with no setter; both this and GetFadingDoppFrequency throw in this class.
        /// </summary>
        public virtual double FadingDoppFrequency
        {
            get { NotImplemented("FadingDoppFrequency"); return default(double); }
        }

        public virtual double FadingDoppVelocity
        {
            get { NotImplemented("FadingDoppVelocity"); return default(double); }
            set { NotImplemented("FadingDoppVelocity"); }
        }

        public virtual double FadingFreqShift
        {
            get { NotImplemented("FadingFreqShift"); return default(double); }
            set { NotImplemented("FadingFreqShift"); }
        }

        public virtual double FadingLOSAOA
        {
            get { NotImplemented("FadingLOSAOA"); return default(double); }
            set { NotImplemented("FadingLOSAOA"); }
        }

        public virtual NakagamiMType FadingNakagamiM
        {
            get { NotImplemented("FadingNakagamiM"); return default(NakagamiMType); }
            set { NotImplemented("FadingNakagamiM"); }
        }

        public virtual double FadingPhaseShift
        {
            get { NotImplemented("FadingPhaseShift"); return default(double); }
            set { NotImplemented("FadingPhaseShift"); }
        }

        public virtual double FadingRicianK
        {
            get { NotImplemented("FadingRicianK"); return default(double); }
            set { NotImplemented("FadingRicianK"); }
        }

        public virtual FadingSpectrumShapeType FadingSpectrumShape
        {
            get { NotImplemented("FadingSpectrumShape"); return default(FadingSpectrumShapeType); }
            set { NotImplemented("FadingSpectrumShape"); }
        }

        public virtual void FillCmdQueue()
        {
            NotImplemented("FillCmdQueue");
        }

        public virtual void FillStateConfCmd()
        {
            NotImplemented("FillStateConfCmd");
        }

        public virtual double GetFadingDoppFrequency()
        {
            NotImplemented("GetFadingDoppFrequency");
            return default(double);
        }

        public virtual bool IsEnabled
        {
            get { NotImplemented("IsEnabled"); return default(bool); }
            set { NotImplemented("IsEnabled"); }
        }

        public virtual bool IsLNEnabled
        {
            get { NotImplemented("IsLNEnabled"); return default(bool); }
            set { NotImplemented("IsLNEnabled"); }
        }

        public virtual double LNRate
        {
            get { NotImplemented("LNRate"); return default(double); }
            set { NotImplemented("LNRate"); }
        }

        public virtual double LNStdDev
        {
            get { NotImplemented("LNStdDev"); return default(double); }
            set { NotImplemented("LNStdDev"); }
        }

        public virtual ModulationType ModType
        {
            get { NotImplemented("ModType"); return default(ModulationType); }
            set { NotImplemented("ModType"); }
        }

        public virtual int PathIndex
        {
            // Casts _upPtr to ChannelObj and searches that channel's path list by reference. It
            // returns the 0-based position, for example 0 for the first path added, or -1 if this
            // path is not in the list. A null owner, a null _paths or an owner of another type
            // throws.
            get { return ((ChannelObj)_upPtr)._paths.List.IndexOf(this); }
        }

        public virtual Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker
        {
            get { return _pathrangechecker; }
            // Assignment always throws, so the checker can only change through the internal
            // _pathrangechecker field.
            set { NotImplemented("RangeChecker"); }
        }

        public virtual double RelPathLoss
        {
            get { NotImplemented("RelPathLoss"); return default(double); }
            set { NotImplemented("RelPathLoss"); }
        }

        public virtual void ResetToDefault()
        {
            NotImplemented("ResetToDefault");
        }

		/// <summary>
		/// Settable view of _upPtr for assembly code; PathIndex depends on it holding the owning
		/// ChannelObj.
		/// </summary>
		internal virtual object UpPtr
		{
			get { return _upPtr; }
			set { _upPtr = value; }
		}
	}	

	/// <summary>
	/// Exposes only Current, the element at the enumerator's cursor.
	/// </summary>
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public interface _ArrayListEnumerator
	{
		object Current { get; }
	}

	// This is the enumerator class for both ChannelList and PathList
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ArrayListEnumerator:IEnumerator, _ArrayListEnumerator
	{
		// internal array that stores the members. Type can represet a path, 
		// channel etc. 
		private ArrayList List = null;

		// current cursor position withing the array
		private int Cursor = 0;
     
		// constructor
		internal ArrayListEnumerator(ArrayList lst)
		{										  
			// Starts the cursor before the first element, so Current is valid only after MoveNext
			// has returned true.
			List = lst;
			Cursor = -1;
		}

		public object Current
		{
			// No bounds check here: at Cursor -1 or at Count, the ArrayList indexer throws
			// ArgumentOutOfRangeException.
			get { return List[Cursor]; }
		}

		// reset the enumerator to begiining of list
		void IEnumerator.Reset() 
		{
			// Puts the cursor back before the first element, the same state the constructor
			// leaves.
			Cursor = -1;
		}

		// check if current position is valid
		[return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
		bool IEnumerator.MoveNext() 
		{
			// The cursor stops advancing once it reaches Count, so calls past the end keep
			// returning false. For two items: -1 to 0 returns true, 0 to 1 returns true, 1 to 2
			// returns false, and it then stays at 2. An empty list goes from -1 to 0 and returns
			// false at once.
			if (Cursor < List.Count)
				Cursor = Cursor + 1;
			if(Cursor==List.Count)
				return false;
			else
				return true;
		}
	}

	// This class stores a List of paths for use in DriverChannel.cs
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class PathList : System.Collections.ICollection, _PathList
	{
		/// <summary>
		/// Null after construction, and every member forwards to it, so it must be assigned before
		/// any use.
		/// </summary>
		internal ArrayList List;		// the underlying store for the path list
		internal object _upPtr;			// unmanaged pointer this class wraps

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Do not call new PathList
		internal PathList()
		{
			
		}

		public virtual void CopyTo(Array myArr, int index)
		{
			// ArrayList.CopyTo throws if myArr has no room from index onward or cannot store
			// PathObj references.
			List.CopyTo(myArr, index);
		}

		public virtual IEnumerator GetEnumerator()
		{
			// Passes the live ArrayList rather than a copy, so changes made during a walk are seen
			// by the enumerator.
			return new ArrayListEnumerator(List);
		}

		[return: MarshalAs(UnmanagedType.VariantBool)]
		public virtual bool get_IsSynchronized()
		{
			// No member locks, so this reports false.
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

		int ICollection.Count
		{
			// The explicit ICollection members forward to the public get_ methods, so both ways of
			// asking give the same answer.
			get { return get_Count(); }
		}

		bool ICollection.IsSynchronized
		{
			get { return get_IsSynchronized(); }
		}

		internal void Add(PathObj val)
		{
			// Inserting at Count places the path after the existing ones; for example, index 2
			// when two paths are already present.
			Insert(List.Count, val);
		}

		internal virtual void Clear()
		{
			List.Clear();
		}

		internal virtual void Insert(int index, PathObj val)
		{
			// Valid indexes are 0 to Count; ArrayList throws ArgumentOutOfRangeException for
			// anything else.
			List.Insert(index, val);
		}

		internal virtual void Remove(PathObj obj)
		{
			// Removes only the first matching entry; a path that is not present is ignored.
			List.Remove(obj);
		}

		internal virtual void RemoveAt(int index)
		{
			List.RemoveAt(index);
		}

		internal virtual PathObj this[int index]
		{
			// 'as' returns null for an entry that is not a PathObj instead of throwing.
			get { return List[index] as PathObj; }
			set { List[index] = value; }
		}

		internal virtual object UpPtr
		{
			get { return _upPtr; }
			set { _upPtr = value; }
		}
	}
}
