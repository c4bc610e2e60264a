using System;
using System.Collections;
using System.Collections.Specialized;
using System.Reflection;
using System.Threading;
using System.Diagnostics;
using System.Net.Sockets;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.RealTime;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator.RealTime
{
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class PDPPathObj : _PDPPathObj
	{
		/// <summary>
		/// Power is linear, not in dB.
		/// </summary>
		internal double _power;			// path power in linear time domain
		/// <summary>
		/// Delay is in seconds.
		/// </summary>
		internal double _delay;			// path delay time in seconds
		internal double _relPLoss;		// relective pathloss
		internal object _upPtr;			// unmanaged pointer this class wraps

        // Default Ctor
        internal PDPPathObj(){}

		// Parameterized constructor
		internal PDPPathObj(ushort pow, int del, ushort relPLoss)
		{
			
		}
		// Another Parameterized constructor
		internal PDPPathObj(ushort pow, int del)
		{
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }
 	}

	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class PDPChannelObj : _PDPChannelObj
	{
		internal object _upPtr;				// unmanaged pointer this class wraps
		internal ArrayList _paths;			// List of paths

        // Default Ctor
        internal PDPChannelObj(){}
		internal PDPChannelObj(ArrayList paths)
		{
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }
	}

	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class PDPSampleObj : _PDPSampleObj
	{
		internal object _upPtr;				// unmanaged pointer this class wraps
		internal ArrayList _channels;		// List of channels
        internal int _stateNumber;			// PDP State 
        /// <summary>
        /// This is measured from the start of the PDP state, not from the start of the emulation.
        /// </summary>
        internal double _timeDelta;			// Time from start of PDP state to receipt of this sample

        // Default Ctor
        internal PDPSampleObj(){}
		internal PDPSampleObj(ArrayList channels, Int32 stateNum, double time)
		{
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }
	} 

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public class PeriodicReportingArgs : _PeriodicReportingArgs
	{
		internal object _upPtr;				// unmanaged pointer this class wraps
		internal ArrayList _samples;		// list of samples
		internal ArrayList _isOverLoaded;	// list of Booleans indidcating overloads
		internal ArrayList _chanInputPower; // list of measured input power by channel	
		internal ArrayList _chanOutputPower;// list of measured output power by channel
		/// <summary>
		/// This is a per-channel count: each channel holds this many samples.
		/// </summary>
		internal int _numSamples;			// number of samples in each channel in the sample array
        internal int _deeStateNum;          // DEE State Number for which this reporting occurred
        internal int _deeLoopNum;           // DEE Loop Number for which this reporting occurred
        internal ArrayList _setOutputPower; // Array of expected channel Output power
        internal ArrayList _setInputPower;  // Array of expected channel Input power
        internal ArrayList _setIntMode;     // Array of inerfernce mode per channel
        internal ArrayList _setIntBW;       // Array of interference IF BW per channel
        internal ArrayList _setCToIRatio;   // Array of J/S ratio to be applied to each channel
        /// <summary>
        /// This identifies the received reporting packet.
        /// </summary>
        internal UInt16 _packetHeader;      // Packet ID

        // Default Ctor
        internal PeriodicReportingArgs(){}
		internal PeriodicReportingArgs(ArrayList samples, ArrayList overload, 
								ArrayList inputPower, ArrayList outputPower, 
								int numSamp, UInt16 pktHeader, int deeStateNum, int deeLoopNum,
                                ArrayList setOutputPower, ArrayList setInputPower,
                                ArrayList setIntMode, ArrayList setIntBW, 
                                ArrayList setCToIRatio)
		{
		}

		internal PeriodicReportingArgs(ArrayList samples, ArrayList overload, 
			ArrayList inputPower, ArrayList outputPower, int numSamp)
		{
		}

        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }

		// Packet Header ID
		public virtual UInt16 PacketHeader 
		{
			set { _packetHeader = value; }
			get { return _packetHeader; }
		}

	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	public class DriverRealTime : _DriverRealTime
	{
		internal HybridDictionary paramDB;										// the hybrid dictionary of name-value pairs
		internal ParamElement tmpParam;											// to store the driver parm retrieved from the db 
		internal DriverRangeChecker RangeChecker;								// the parm range checker
		internal object _upPtr;													// unmanaged pointer this class wraps
		/// <summary>
		/// Defaults to false, so the object starts in the not-restarting state.
		/// </summary>
		internal bool isRestarting = false;
		internal bool IsDirty;													// state of the param in the db ... dirty/notdirty
		internal ArrayList chanStructure = null;								// channel structure array
        internal ChanConfigType currChanConfig;                                 // current channel configuration
        internal bool bDEEIsEnabled = false; // by default DEE is not enabled
        internal bool bDEEIsInLoopOnceMode = false; // if in DEEis EnableDEE
        internal Int32 prevLoopNum;
        internal TcpClient repClient;
        /// <summary>
        /// Queue is not thread-safe. Any producer and consumer that share it on different threads
        /// must synchronize their access.
        /// </summary>
        internal Queue _reportingQueue;											// A queue of PeriodicReportingArgs objects
		/// <summary>
		/// An AutoResetEvent wakes only one waiter per Set, then resets itself. A second waiter on
		/// this signal would miss that Set.
		/// </summary>
		internal AutoResetEvent _reportingSignal;								// Signal used for informing periodic messages
		internal AutoResetEvent _gUISignal;										// Signal used for informing the GUI

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Constructor
		internal DriverRealTime()
		{
		}

		// Accesors for the Reporting/GUI Signals
		public virtual AutoResetEvent ReportingSignal
		{
			set {_reportingSignal = value;}
			get {return _reportingSignal;}
		}
		public virtual AutoResetEvent GUISignal
		{
			// Replacing this event while a thread is waiting on the old one leaves that thread
			// waiting on the old event.
			set {_gUISignal = value;}
			get {return _gUISignal;}
		}
	}
}

namespace Miroria.WirelessChEmulator
{
	/// <summary>
	/// Summary description for DriverEmulation.
	/// </summary>
	// Constructed by call to IDriverDE methods
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverEmulation : _DriverEmulation
	{
		internal object _upPtr;										// unmanaged pointer this class wraps

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Constructor
		internal DriverEmulation()
		{
		}

		internal DriverEmulation(object chEmulator)
		{
			
		}
	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	[System.Runtime.InteropServices.ComSourceInterfaces(typeof(IDEEEvents))]
	public class DriverDEE : _DriverDEE
	{
		internal object _upPtr;				// Pointer to parentChId, typecasted to object to enable setting in a Driver class
		internal TraceSwitch _compilerMsgLevSwitch;

		internal bool _isLastStateBeingCompiled = false;	// flag to let us know whether if the current state being compiled is the last state or not

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Constructor
		internal DriverDEE(object upPtr)
		{
			// To Start With
			OnDEECompileProgressChange = null;
			// Passing null here is stored without a check.
			_upPtr = upPtr;
		}


		// internal implementation of the events
		public virtual event DEECompileProgressChangeHandler OnDEECompileProgressChange;
		/// <summary>
		/// Synchronized locks the DriverDEE instance for every compile-progress raise, so a slow
		/// handler holds up other raises on the same instance.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized), System.Runtime.CompilerServices.SpecialName]
		protected virtual void raise_OnDEECompileProgressChange(object i1, DEECompileProgressEventArgs i2) { if (OnDEECompileProgressChange!= null) OnDEECompileProgressChange(i1, i2); }

	}
}
