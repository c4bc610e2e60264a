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
		/// <summary>
		/// This is a position in the owning channel's path array, so it becomes stale if that array
		/// is reordered.
		/// </summary>
		internal int externalPathIndex;	// stores the path index in the external path array in channel

		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool pathInfoIncluded;	// Used to indicate whether the path matches the 
		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool IsDirty;			// state of the param in the db ... dirty/notdirty		

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Constructor
		internal PathObj()
		{
			
		}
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
			List = lst;
			// The cursor starts before the first element, so the first MoveNext moves it to index
			// 0.
			Cursor = -1;
		}

		// reset the enumerator to begiining of list
		void IEnumerator.Reset() 
		{
			// Reset puts the cursor back to -1, so enumeration starts again from the first
			// element.
			Cursor = -1;
		}

		// check if current position is valid
		[return : System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
		bool IEnumerator.MoveNext() 
		{
			// The increment stops at Count, so further MoveNext calls after the end keep returning
			// false without moving the cursor. On an empty list the first call returns false.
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
		internal ArrayList List;		// the underlying store for the path list
		internal object _upPtr;			// unmanaged pointer this class wraps

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Do not call new PathList
		internal PathList()
		{
			
		}
	}
}
