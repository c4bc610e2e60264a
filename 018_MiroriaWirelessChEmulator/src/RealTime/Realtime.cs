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
			_power = pow;
			_delay = del;
			_relPLoss = relPLoss;
		}
		// Another Parameterized constructor
		internal PDPPathObj(ushort pow, int del)
		{
			_power = pow;
			_delay = del;
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }

		public virtual double Power
		{
			get { return _power; }
		}

		public virtual double Delay
		{
			get { return _delay; }
		}

		public virtual double RelPathLoss
		{
			get { return _relPLoss; }
		}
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
			_paths = paths;
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }

		[System.Runtime.CompilerServices.IndexerName("Path")]
		public virtual PDPPathObj this[int i]
		{
			get { return _paths[i] as PDPPathObj; }
		}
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
			_channels = channels;
			_stateNumber = stateNum;
			_timeDelta = time;
		}
        internal void NotImplemented(string s)
        { throw new FeatureAbsentException(s); }

		[System.Runtime.CompilerServices.IndexerName("Channel")]
		public virtual PDPChannelObj this[int i]
		{
			get { return _channels[i] as PDPChannelObj; }
		}

		public virtual int StateNum
		{
			get { return _stateNumber; }
		}

		public virtual double TimeDelta
		{
			get { return _timeDelta; }
		}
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
			: this(samples, overload, inputPower, outputPower, numSamp)
		{
			_packetHeader = pktHeader;
			_deeStateNum = deeStateNum;
			_deeLoopNum = deeLoopNum;
			_setOutputPower = setOutputPower;
			_setInputPower = setInputPower;
			_setIntMode = setIntMode;
			_setIntBW = setIntBW;
			_setCToIRatio = setCToIRatio;
		}

		internal PeriodicReportingArgs(ArrayList samples, ArrayList overload, 
			ArrayList inputPower, ArrayList outputPower, int numSamp)
		{
			_samples = samples;
			_isOverLoaded = overload;
			_chanInputPower = inputPower;
			_chanOutputPower = outputPower;
			_numSamples = numSamp;
		}

		[System.Runtime.CompilerServices.SpecialName]
		public virtual PDPSampleObj get_Sample(int i) { return _samples[i] as PDPSampleObj; }
		[System.Runtime.CompilerServices.SpecialName]
		[return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
		public virtual bool get_IsOverLoaded(int i) { return (bool)_isOverLoaded[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual double get_ChanInputPower(int i) { return (double)_chanInputPower[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual double get_ChanOutputPower(int i) { return (double)_chanOutputPower[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual double get_SetOutputPower(int i) { return (double)_setOutputPower[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual double get_SetInputPower(int i) { return (double)_setInputPower[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual InterfererModeType get_SetIntMode(int i) { return (InterfererModeType)_setIntMode[i]; }
		[System.Runtime.CompilerServices.SpecialName]
		public virtual double get_SetIntBW(int i) { return (double)_setIntBW[i]; }

		// The forms Visual Basic callers use for the indexed values above.
		public PDPSampleObj Sample(int i) { return get_Sample(i); }
		public bool IsOverLoaded(int i) { return get_IsOverLoaded(i); }
		public double ChanInputPower(int i) { return get_ChanInputPower(i); }
		public double ChanOutputPower(int i) { return get_ChanOutputPower(i); }
		public double SetOutputPower(int i) { return get_SetOutputPower(i); }
		public double SetInputPower(int i) { return get_SetInputPower(i); }

		public virtual int NumSamples
		{
			get { return _samples.Count; }
		}

		public virtual int DeeStateNum
		{
			get { return _deeStateNum; }
		}

		public virtual int DeeLoopNum
		{
			get { return _deeLoopNum; }
		}

		[System.Runtime.CompilerServices.IndexerName("SetCToIRatio")]
		public virtual double this[int i]
		{
			get { return (double)_setCToIRatio[i]; }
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

        public virtual double BaseSamplingPeriod
        {
            get { NotImplemented("BaseSamplingPeriod"); return default(double); }
            set { NotImplemented("BaseSamplingPeriod"); }
        }

        public virtual bool IsCPReportingEnabled
        {
            get { NotImplemented("IsCPReportingEnabled"); return default(bool); }
            set { NotImplemented("IsCPReportingEnabled"); }
        }

        public virtual bool IsPDPReportingEnabled
        {
            get { NotImplemented("IsPDPReportingEnabled"); return default(bool); }
            set { NotImplemented("IsPDPReportingEnabled"); }
        }

        public virtual int NumSamplesPerPacket
        {
            get { NotImplemented("NumSamplesPerPacket"); return default(int); }
            set { NotImplemented("NumSamplesPerPacket"); }
        }

        public virtual System.Collections.Queue ReportingQueue
        {
            get { return _reportingQueue; }
        }

		internal virtual object ConvertCmdRcvd(ParamElement P, string str)
		{
			NotImplemented("ConvertCmdRcvd");
			return null;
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
			_upPtr = chEmulator;
		}

        public virtual EmulationStateType EmulationState
        {
            get { NotImplemented("EmulationState"); return default(EmulationStateType); }
        }

        public virtual void Pause()
        {
            NotImplemented("Pause");
        }

        public virtual void Play()
        {
            NotImplemented("Play");
        }

        public virtual void Stop()
        {
            NotImplemented("Stop");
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
		protected virtual void raise_OnDEECompileProgressChange(object sender, DEECompileProgressEventArgs e) { if (OnDEECompileProgressChange!= null) OnDEECompileProgressChange(sender, e); }

        public virtual void AbortCompile()
        {
            NotImplemented("AbortCompile");
        }

        public virtual System.Diagnostics.TraceSwitch CompilerMsgLevSwitch
        {
            get { return _compilerMsgLevSwitch; }
            set { _compilerMsgLevSwitch = value; }
        }

        public virtual Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs CurrentCompileStatus
        {
            get { NotImplemented("CurrentCompileStatus"); return default(Miroria.WirelessChEmulator.DriverFunction.DEECompileProgressEventArgs); }
        }

        public virtual DEEPlayModeType DEEPlayMode
        {
            get { NotImplemented("DEEPlayMode"); return default(DEEPlayModeType); }
            set { NotImplemented("DEEPlayMode"); }
        }

        public virtual string FileKey
        {
            get { NotImplemented("FileKey"); return default(string); }
            set { NotImplemented("FileKey"); }
        }

        public virtual bool GetNeedsCompilation()
        {
            NotImplemented("GetNeedsCompilation");
            return default(bool);
        }

        public virtual bool IsEnabled
        {
            get { NotImplemented("IsEnabled"); return default(bool); }
            set { NotImplemented("IsEnabled"); }
        }

        public virtual bool NeedsCompilation
        {
            get { NotImplemented("NeedsCompilation"); return default(bool); }
        }

        public virtual int NumStates
        {
            get { NotImplemented("NumStates"); return default(int); }
        }

        public virtual string SSXFile
        {
            get { NotImplemented("SSXFile"); return default(string); }
            set { NotImplemented("SSXFile"); }
        }

        public virtual void StartCompile( bool forceCompile)
        {
            NotImplemented("StartCompile");
        }

		internal virtual void Fire_OnDEECompileProgressChange(object sender, DEECompileProgressEventArgs args)
		{
			raise_OnDEECompileProgressChange(sender, args);
		}

		internal virtual bool IsCompileInProgress
		{
			get { NotImplemented("IsCompileInProgress"); return false; }
			set { NotImplemented("IsCompileInProgress"); }
		}
	}
}
