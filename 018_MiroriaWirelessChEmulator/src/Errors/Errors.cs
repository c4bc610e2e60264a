using System;
using System.Collections;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.Errors
{
	/// <summary>
	/// Summary description for MiroriaGroupException.
	/// 
	/// Defines group exceptions
	/// Inherits from MiroriaException
	/// Keeps an array of exceptions, one for each group
	/// 
	/// This class can be used in a try-catch loop and can handle
	/// exceptions from a group
	/// </summary>
	/// 
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class MiroriaGroupException : MiroriaException, _MiroriaGroupException
	{
		//Array of exceptions that the device drivers may have generated
		internal System.Exception[] _exceptions = null;

		//Number of valid slots in the exception array
		internal int _numUnits = 0;

		/// <summary>
		/// The indexer is exposed to COM under the name GroupException. The index must lie in 0 to
		/// NumUnits-1, or the array access throws IndexOutOfRangeException.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("GroupException")]
		public virtual System.Exception this[int index]
		{
			set
			{
				_exceptions[index] = value;
			}
			get
			{
				// Slots never set stay null, so callers should treat null as "no exception for
				// this unit".
				return _exceptions[index] as System.Exception;
			}
		}

		public virtual int NumUnits
		{
			get
			{
				// This equals the length of the exceptions array, because both are set from the
				// same constructor argument.
				return _numUnits;
			}
		}
		//Since the constructor is internal, won't be seen by the client
		internal MiroriaGroupException(string message, int numUnits) : base(message)
		{
			// A negative numUnits makes this allocation throw. Zero gives an empty group, in which
			// every index is out of range.
			_exceptions = new System.Exception[numUnits];
			_numUnits = numUnits;
		}
	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ArrayElemOutOfRangeException : MiroriaException, _ArrayElemOutOfRangeException
	{
		// The index of the array element that caused this exception
		private int _elemIdx;

		// If the proeprty passed in has failed minMax, element that failed would be logged here
		private System.Collections.ArrayList _rangeArray = null;

		// Parameterized constructor, save away the contents of range so its accessible via the property
		internal ArrayElemOutOfRangeException(string message, int elemIdx, RangeListContainer range) 
			: base(message) 
		{
			_elemIdx = elemIdx;
			// The list is shared with the range container, not copied, so later changes to that
			// container show through RangeArray.
			_rangeArray = range.List;
		}

		// Parameterized constructor
		internal ArrayElemOutOfRangeException(string message, int elemIdx) 
			: base(message) 
		{
			// Constructors that take no index leave ElemIndex at 0, which cannot be told apart
			// from a failure at element 0.
			_elemIdx = elemIdx;
		}

		// Parameterized constructor
		internal ArrayElemOutOfRangeException(string message) 
			: base(message) 
		{
		}

		// Parameterless constructor
		internal ArrayElemOutOfRangeException() 
			: base() 
		{
		}

		public virtual System.Collections.ArrayList RangeArray
		{
			// This is null unless the constructor that takes a RangeListContainer was used.
			get { return _rangeArray; }
		}

		public virtual int ElemIndex
		{
			get { return _elemIdx; }
		}
	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ArrayElemInvalidException : MiroriaException, _ArrayElemInvalidException
	{
		// The index of the array element that caused this exception
		private int _elemIdx;

		// Parameterized constructor
		internal ArrayElemInvalidException(string message, int elemIdx) 
			: base(message) 
		{
			_elemIdx = elemIdx;
		}

		// Parameterized constructor
		internal ArrayElemInvalidException(string message) 
			: base(message) 
		{
		}

		// Parameterless constructor
		internal ArrayElemInvalidException() 
			: base() 
		{
		}

		public virtual int ElemIndex
		{
			// This is 0 when the exception was built without an element index.
			get { return _elemIdx; }
		}
	}
}
