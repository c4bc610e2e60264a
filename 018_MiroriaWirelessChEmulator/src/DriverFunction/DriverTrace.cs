using System;
using System.Collections;
using System.Diagnostics;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.RealTime;
using Miroria.WirelessChEmulator.Errors;


namespace Miroria.WirelessChEmulator.DriverFunction
{
	// Event Argument to Trace function
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverTraceEventArgs : System.EventArgs, _DriverTraceEventArgs
	{
		internal string _message;

		public virtual string Message
		{
			set { _message = value; }
			get { return _message; }
		}

		// Overriding the base class's virtual ToString() property to display
		// the message. The event consumer is free to override
		public override string ToString()
		{
			// This returns null when no message has been set.
			return Message;
		}
	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ProgressEventArgs : System.EventArgs, _ProgressEventArgs
	{
		internal string _message;
		/// <summary>
		/// This is reported as a percentage; the compile-progress text prints it straight before a
		/// "%" sign.
		/// </summary>
		internal double _percentComplete;
		public virtual string Message
		{
			set { _message = value; }
			get { return _message; }
		}
		public virtual double PercentComplete
		{
			set { _percentComplete = value; }
			get { return _percentComplete; }
		}
	}
	
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverAsyncCmdInfo : _DriverAsyncCmdInfo
	{
		internal AsyncCmdType _currAsyncCmd;
		internal CommandStatusType _commandStatus;
		internal double _percentComplete;

		// Constructor - this is not an override to the base class's virtual
		// method, which is why we have a separate constructor for the
		// event args
		internal DriverAsyncCmdInfo()
		{
			// A new command info reads as a finished Autoset until it is overwritten, so a fresh
			// object never appears to be busy.
			this.CurrAsyncCmd = AsyncCmdType.Autoset;
			this.CommandStatus = CommandStatusType.Complete;
		}

		public virtual AsyncCmdType CurrAsyncCmd
		{
			set { _currAsyncCmd = value; }
			get { return _currAsyncCmd; }
		}
		public virtual CommandStatusType CommandStatus
		{
			set { _commandStatus = value; }
			get { return _commandStatus; }
		}
		public virtual double PercentComplete
		{
			set { _percentComplete = value; }
			get { return _percentComplete; }
		}
	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverAutosetCmdInfo : DriverAsyncCmdInfo, _DriverAutosetCmdInfo
	{
		internal AutosetStatusType _autosetStatus;
		internal int _numAveragesCompleted;

		// Constructor. Does not override the base class's virtual ctor since
		// that constructor does not make sense at all for the event class
		internal DriverAutosetCmdInfo()
		{
		}

		public virtual AutosetStatusType AutosetStatus
		{
			set { _autosetStatus = value; }
			get { return _autosetStatus; }
		}
		public virtual int NumAveragesCompleted
		{
			set { _numAveragesCompleted = value; }
			get { return _numAveragesCompleted; }
		}
	}


	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class AutosetProgressEventArgs : ProgressEventArgs, _AutosetProgressEventArgs
	{
		internal DriverAutosetCmdInfo _autosetCmdInfo;
		internal ArrayList _instrumentErrors;
		public virtual Miroria.WirelessChEmulator.DriverFunction.DriverAutosetCmdInfo AutosetCmdInfo
		{
			set { _autosetCmdInfo = value; }
			get { return _autosetCmdInfo; }
		}
		public virtual ArrayList InstrumentErrors
		{
			set { _instrumentErrors = value; }
			get { return _instrumentErrors; }
		}


		// Default Constructor
		internal AutosetProgressEventArgs()
		{
			// The default constructor fills in AutosetCmdInfo so it is never null.
			// InstrumentErrors is still left null.
			AutosetCmdInfo = new DriverAutosetCmdInfo();
		}

		// Parameterized Constructor
		internal AutosetProgressEventArgs(string msg, double percent, DriverAutosetCmdInfo autosetInfo, ArrayList instrErrors)
		{
			// These go through the virtual setters, so a subclass that overrides them sees these
			// values.
			Message = msg;
			PercentComplete = percent;
			AutosetCmdInfo = autosetInfo;
			// The caller's list is stored as is, so later changes by the caller show through this
			// property.
			InstrumentErrors = instrErrors;
		}

	}

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DEECompileProgressEventArgs : ProgressEventArgs, _DEECompileProgressEventArgs
	{
		internal int currCtr;
		internal DEECompileStatusType _compileStatus;
		internal int _stateNumber;
		internal DateTime _timeStamp;
		public virtual DEECompileStatusType CompileStatus
		{
			set { _compileStatus = value; }
			get { return _compileStatus; }
		}
		public virtual int StateNumber
		{
			set { _stateNumber = value; }
			get { return _stateNumber; }
		}
		public virtual System.DateTime TimeStamp
		{
			set { _timeStamp = value; }
			get { return _timeStamp; }
		}

		// Overriding the base class's virtual ToString() property to display
		// the message. The event consumer can override further
		public override string ToString()
		{
			// The output looks like "3. 10:15:02 AM -> (Information) : State 2 - {50%} ---- msg",
			// where 3 is currCtr.
			string temp = null;
			// This initial value is always overwritten by TimeStamp on the next line.
			DateTime tStamp = DateTime.Now;
			
			tStamp = TimeStamp;
			// ToLongTimeString follows the current culture, so the text changes with locale
			// settings.
			temp = currCtr.ToString() + ". " + tStamp.ToLongTimeString();
			temp = temp + " -> (" + CompileStatus;
			temp = temp + ") : State " + StateNumber;
			double pComplete = PercentComplete;
			temp = temp + " - {" + pComplete;
			temp = temp + "%} ---- " + Message;
			return temp;
		}

		// Constructor. This constructor does not match any of the base
		// class's constructors, so this is set as an internal populate
		// style constructor
		internal DEECompileProgressEventArgs()
		{
			// New compile events default to Information until a status is assigned.
			CompileStatus = DEECompileStatusType.Information;
		}

		internal DEECompileProgressEventArgs(int ctr, string msg, double percent, DEECompileStatusType status, int stateNumber)
		{
			currCtr = ctr;
			Message = msg;
			PercentComplete = percent;
			CompileStatus = status;
			StateNumber = stateNumber;
			TimeStamp = DateTime.Now;
		}
	}

	/// <summary>
	/// Driver CLASS definition
	/// </summary>
	// Describes the interface IDriverOperation
	[System.Runtime.InteropServices.ComSourceInterfaces(typeof(IDriverTraceEvents))]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverOperation : _DriverOperation
	{

        internal bool _isCacheEnabled;
        internal bool _isSimulationEnabled;
        internal bool _isRangeCheckEnabled;
        internal bool _isDriverTraceEnabled;
        internal bool _isMonitorCommEnabled;

        // Flag to control swtiching ON/OFF of progress event notification from driver
        internal bool _suspendProgressUpdates = false;

        internal object UpPtr; // unmanaged pointer this class wraps
        public Miroria.WirelessChEmulator.Framework.MiroriaTraceListener _listener = null;

        internal void NotImplemented(string s)
        {
            throw new FeatureAbsentException(s);
        }

        // Constructor
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
        public DriverOperation()
        {
            // This is a workaround - the code generated does not correctly initialize
            // the raise_OnDriverTraceWrite delegate, producing null pointer exception
            // We'll force initialization here to a null value
            OnDriverTraceWrite = null;
            // Both events start as null; the raise methods check for null before invoking them.
            OnProgressWrite = null;

            // Turn on progress write notifications
            _suspendProgressUpdates = false;
        }


		public virtual Miroria.WirelessChEmulator.Framework.MiroriaTraceListener Listener
		{
			get { return _listener; }
			set { _listener = value; }
		}

		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public virtual void RaiseOnProgressWrite(object sender, ProgressEventArgs args)
		{
			// While updates are suspended, progress events are dropped, not queued, so subscribers
			// never see them.
			if (!( _suspendProgressUpdates))
				raise_OnProgressWrite(sender, args);
		}


		// internal implementation of the events
		public event DriverTraceWriteHandler OnDriverTraceWrite;
		/// <summary>
		/// Synchronized locks the instance, so trace raises on one driver run one at a time, and a
		/// handler that waits on another thread raising here would deadlock.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized), System.Runtime.CompilerServices.SpecialName]
		protected void raise_OnDriverTraceWrite(object sender, DriverTraceEventArgs e) { if (OnDriverTraceWrite!= null) OnDriverTraceWrite(sender, e); }
		public event ProgressWriteHandler OnProgressWrite;
		/// <summary>
		/// Progress raises use the same instance lock as trace raises, so they also block each
		/// other.
		/// </summary>
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized), System.Runtime.CompilerServices.SpecialName]
		protected void raise_OnProgressWrite(object sender, ProgressEventArgs e) { if (OnProgressWrite!= null) OnProgressWrite(sender, e); }

        public virtual bool IsCacheEnabled
        {
            get { return _isCacheEnabled; }
            set { _isCacheEnabled = value; }
        }

        public virtual bool IsDriverTraceEnabled
        {
            get { return _isDriverTraceEnabled; }
            set { _isDriverTraceEnabled = value; }
        }

        public virtual bool IsRangeCheckEnabled
        {
            get { return _isRangeCheckEnabled; }
            set { _isRangeCheckEnabled = value; }
        }

        public virtual bool IsSimulationEnabled
        {
            get { return _isSimulationEnabled; }
            set { _isSimulationEnabled = value; }
        }

        /// <summary>
        /// When flag is set and tracing is on, s goes to the listener and to OnDriverTraceWrite.
        /// </summary>
        public virtual void TraceWrite( bool flag, string s)
        {
            if (!flag || !_isDriverTraceEnabled) return;
            if (_listener != null) _listener.WriteLine(s);
            DriverTraceEventArgs args = new DriverTraceEventArgs();
            args.Message = s;
            raise_OnDriverTraceWrite(this, args);
        }
	}
}
