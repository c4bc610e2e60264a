/*
 * Connects a driver to an instrument through the TAS interface and transaction objects, and sends
 * commands or reads replies as strings or byte arrays. Connect picks the send, receive, connect
 * and disconnect delegates from the mode, opens the link and then runs the instrument's init
 * callback. DisConnect runs the uninit callback, closes the link and, for Ethernet, builds fresh
 * TAS objects so Connect can run again. Every command goes through the one shared transaction
 * object, whose response flag is set before each Transact call. Traffic reaches the listener and
 * the trace event only while tracing is enabled.
 */
namespace Miroria.Communication
{
	using System;
	using System.ComponentModel;
	using System.Diagnostics;
	using System.Net;
	using System.Net.Sockets;
	using System.ServiceProcess;
	using System.IO.Ports;
	using System.Windows.Forms;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Threading;

	[ComSourceInterfacesAttribute(typeof(Miroria.Communication.ICommTraceEvents))]
	[ClassInterfaceAttribute(ClassInterfaceType.None)]
	public partial class DriverComm : _DriverComm


	{
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate void SendDelegate(string s);
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate void SendByteDelegate(Byte[] s);
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate string ReceiveDelegate(string s);
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate Byte[] ReceiveByteDelegate(Byte[] s);
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate void ConnectDelegate();
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public delegate void DisConnectDelegate();
		/// <summary>
		/// OnCommTraceWrite is raised from Trace; OnDisconnection is raised by both
		/// RaiseOnDisconnection and CommDllDisconnectHandler.
		/// </summary>
		public event CommTraceWriteHandler OnCommTraceWrite;
		public event DisconnectionHandler OnDisconnection;


		/// <summary>
		/// Set only by the constructors; Connect reads it to choose the transport delegates, and
		/// DisConnect reads it to decide on rebuilding the TAS objects.
		/// </summary>
		internal CommType _mode;
		internal BaudRateType _baudRate;
		internal int _dataBits;
		internal bool _parityIsOn;
		internal int _stopBits;
		internal GPIBAddressType _gpibAddress;
		internal string _ipAddr;
		internal string _ipPort;
		internal Mutex inCommMutex;
		/// <summary>
		/// Becomes true once ConnectFunction succeeds and before the init callback runs, and false
		/// at the end of DisConnect.
		/// </summary>
		internal bool _isConnected;
		internal Miroria.TASCommunications.TASInterface __intfc;
		/// <summary>
		/// Passed by ref to every Transact call, so the interface works on whatever object this
		/// field holds at that moment.
		/// </summary>
		internal Miroria.TASCommunications.TASTransaction __trans;
		internal bool _isCommTraceEnabled;


		/// <summary>
		/// These delegates stay null until Connect assigns them, so Send, Receive and DisConnect
		/// need a prior Connect.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.SendDelegate SendFunction;
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.SendByteDelegate SendByteFunction;
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.ReceiveDelegate ReceiveFunction;
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.ReceiveByteDelegate ReceiveByteFunction;
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.ConnectDelegate ConnectFunction;
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public DriverComm.DisConnectDelegate DisConnectFunction;
		/// <summary>
		/// Given to the interface as the response terminator, and stripped from the end of string
		/// replies by ExtractResponse.
		/// </summary>
		internal string InstrumentPrompt;

		//  This object is used for passing back to the specific instrument caller
		//  i.e. when we call from LTE, we'll create an LTE class object
		//  and pass its pointer here so we can get data from it later

		internal Object UpPtr;

		/// <summary>
		/// Callback order is PreConnect before the delegates are chosen, Init after the link opens,
		/// UnInit before the link closes, and PostDisconnect last.
		/// </summary>
		internal InstrumentInitDelegate OnInstrumentInit;
		internal InstrumentUnInitDelegate OnInstrumentUnInit;
		internal InstrumentPreConnectDelegate OnInstrumentPreConnect;
		internal InstrumentPostDisconnectDelegate OnInstrumentPostDisconnect;
		/// <summary>
		/// Guards DisConnect against re-entry: a DisConnect made from inside the uninit callback
		/// returns at once.
		/// </summary>
		internal bool _isDisconnecting=false;
	
		//  Trace destination
		internal MiroriaIOTraceListener _listener;
	
	
		[EditorBrowsable(EditorBrowsableState.Never)]
		public  virtual Miroria.TASCommunications.TASInterface _intfc
		{
			get 
			{
				return __intfc;
			}
			set 
			{ 
				__intfc  =value; 
			}
		}

		[EditorBrowsable(EditorBrowsableState.Never)]
		public  virtual Miroria.TASCommunications.TASTransaction _trans
		{
			get 
			{
				return __trans;
			}
			set 
			{ 
				__trans  =value; 
			}
		}


		internal CommType Mode
		{
			get {return _mode;}
		}

		internal BaudRateType BaudRate
		{
			get {return _baudRate;}
			set {_baudRate = value;}
		}

		internal bool ParityIsOn
		{
			[return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			get {return _parityIsOn;}
			[param: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			set {_parityIsOn = value;}
		}

		internal int StopBits
		{
			get {return _stopBits;}
			set {_stopBits = value;}
		}

		internal int DataBits
		{
			get {return _dataBits;}
			set {_dataBits = value;}
		}

		internal string IpPort
		{
			get {return _ipPort;}
			// string.Copy throws on null, so this setter rejects a null port.
			set {_ipPort = string.Copy(value);}
		}

		/// <summary>
		/// Write-only; it writes RespExpect on the transaction object current at the time of the
		/// call.
		/// </summary>
		internal bool IsRespExpected
		{
			[param: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			set{ _trans.RespExpect = value;}
		}

		/// <summary>
		/// CommInitFunction runs first, then the mode passed in replaces the default.
		/// </summary>
		internal DriverComm(CommType mode,string prompt)
		{
			CommInitFunction(prompt);
			_mode = mode;
		}

		/// <summary>
		/// Without a mode the link is Ethernet.
		/// </summary>
		internal DriverComm(string prompt)
		{


			CommInitFunction(prompt);
			_mode = CommType.Ethernet;		
		}

		public virtual MiroriaIOTraceListener Listener
		{
			get {return _listener;}
			set {_listener = value;}
		}


		public virtual bool IsConnected
		{
			[return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			get {return _isConnected;}
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void Send_2(string s)
		{
			Send(s);
		}


		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual string Receive_2(string s)
		{
			return Receive(s);
		}

		public virtual GPIBAddressType GpibAddress
		{
			get {return _gpibAddress;}
			set {_gpibAddress = value;}
		}

		public virtual string IPAddress
		{
			get {return _ipAddr;}
			set {_ipAddr = value;}
		}

		public virtual bool IsCommTraceEnabled
		{
			[return: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			get {return _isCommTraceEnabled;}
			[param: MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)]
			set {_isCommTraceEnabled = value;}
		}

		/// <summary>
		/// Sets up the transport objects; the unit answers commands on port 6000 and ends each
		/// reply with its prompt.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void CommInitFunction(string prompt)
		{
			InstrumentPrompt = prompt;
			inCommMutex = new Mutex(false);
			_ipAddr = "";
			// The port is stored as the decimal text of the enum's integer value.
			_ipPort = ((int)Miroria.TASCommunications.tasWnskPortNumers.tasWnskRemotePortNumber1).ToString();
			_gpibAddress = GPIBAddressType.GPIBAddr1;
			// Serial defaults are 115200 baud, 8 data bits and 1 stop bit.
			_baudRate = BaudRateType.B115200;
			_dataBits = 8;
			_stopBits = 1;
			// CommEthernetReInitFunction builds these two objects again after every Ethernet
			// disconnect.
			_intfc = new Miroria.TASCommunications.TASInterfaceClass();
			_trans = new Miroria.TASCommunications.TASTransactionClass();
		}

		/// <summary>
		/// Opens the link in the current mode, then lets the instrument initialise itself; if
		/// that fails the link is closed again.
		/// </summary>
		public virtual void Connect()
		{
			// This runs before the delegates are chosen, so a change it makes to _mode decides the
			// transport used.
			if (OnInstrumentPreConnect != null) OnInstrumentPreConnect();
			switch (_mode)
			{
				case CommType.Serial:
					SendFunction = SendSerial; SendByteFunction = SendByteSerial;
					ReceiveFunction = ReceiveSerial; ReceiveByteFunction = ReceiveByteSerial;
					ConnectFunction = ConnectSerial; DisConnectFunction = DisConnectSerial;
					break;
				case CommType.GPIB:
					SendFunction = SendGPIB; SendByteFunction = SendByteGPIB;
					ReceiveFunction = ReceiveGPIB; ReceiveByteFunction = ReceiveByteGPIB;
					ConnectFunction = ConnectGPIB; DisConnectFunction = DisConnectGPIB;
					break;
				// Any mode other than Serial or GPIB, Ethernet included, gets the Ethernet
				// functions.
				default:
					SendFunction = SendEthernet; SendByteFunction = SendByteEthernet;
					ReceiveFunction = ReceiveEthernet; ReceiveByteFunction = ReceiveByteEthernet;
					ConnectFunction = ConnectEthernet; DisConnectFunction = DisConnectEthernet;
					break;
			}
			Trace("Connect " + _mode + " " + _ipAddr);
			try
			{
				// A failure here leaves _isConnected false and is rethrown as CommFailedException,
				// whose message holds the failure name, the address and the original message, with
				// the original exception kept as the inner one.
				ConnectFunction();
			}
			catch (Exception e)
			{
				throw new Miroria.WirelessChEmulator.Errors.CommFailedException(Module.GetCommFailureName(12) + " " + _ipAddr + ": " + e.Message, e);
			}
			// This must be set before the init callback, or the DisConnect made when init fails
			// would return at its not-connected check and leave the link open.
			_isConnected = true;
			_intfc.portReset += PortReset;
			try
			{
				if (OnInstrumentInit != null) OnInstrumentInit();
			}
			catch (Exception e) when (!(e is Miroria.WirelessChEmulator.Errors.ConnectionException))
			{
				DisConnect();
				throw;
			}
		}

		public virtual void DisConnect()
		{
			// Calling this while not connected, or while a disconnect is in progress, does
			// nothing.
			if (!_isConnected || _isDisconnecting) return;
			_isDisconnecting = true;
			// The finally block closes the link and clears the flags even when the uninit callback
			// throws; that exception still reaches the caller afterwards.
			try
			{
				if (OnInstrumentUnInit != null) OnInstrumentUnInit();
			}
			finally
			{
				Trace("Disconnect " + _ipAddr);
				DisConnectFunction();
				_isConnected = false;
				_isDisconnecting = false;
				// Only Ethernet rebuilds the TAS objects; GPIB and Serial keep the same ones for
				// the next Connect.
				if (_mode == CommType.Ethernet) CommEthernetReInitFunction();
				if (OnInstrumentPostDisconnect != null) OnInstrumentPostDisconnect();
			}
		}

		public virtual void Send(string s)
		{
			Trace("-> " + s);
			SendFunction(s);
		}

		public virtual string Receive(string s)
		{
			Trace("-> " + s);
			// The raw reply from ReceiveFunction comes back through Transact, which also gets the
			// command text, and ExtractResponse cleans it before it is traced and returned.
			string r = ExtractResponse(s, Transact(() => ReceiveFunction(s), s));
			Trace("<- " + r);
			return r;
		}

		public virtual void Send(Byte[] s)
		{
			// Byte traffic is traced by length only, never by content.
			Trace("-> " + s.Length + " bytes");
			SendByteFunction(s);
		}

		public virtual Byte[] Receive(Byte[] s)
		{
			Trace("-> " + s.Length + " bytes");
			// Byte replies are returned as received; the command is decoded as ASCII only to give
			// Transact its text argument, and a null reply is traced as 0 bytes.
			Byte[] r = Transact(() => ReceiveByteFunction(s), System.Text.Encoding.ASCII.GetString(s));
			Trace("<- " + (r == null ? 0 : r.Length) + " bytes");
			return r;
		}

		/// <summary>
		/// The reply without the echo of the command and without the prompt and line ends around
		/// it; spaces that end the reply are the unit's and stay.
		/// </summary>
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual string ExtractResponse(string sendVal, string recvVal)
		{
			if (recvVal == null) return null;
			string r = recvVal;
			if (InstrumentPrompt != null && r.EndsWith(InstrumentPrompt)) r = r.Substring(0, r.Length - InstrumentPrompt.Length);
			r = r.TrimStart(' ', '\r', '\n');
			if (sendVal != null && r.StartsWith(sendVal.Trim())) r = r.Substring(sendVal.Trim().Length);
			// Example with prompt ">", sendVal "FREQ? " and recvVal "\r\nFREQ?\r\n 1000 \r\n>":
			// the prompt goes, the leading line end goes, the echo "FREQ?" goes, then "\r\n "
			// before and "\r\n" after are trimmed, giving "1000 ".
			return r.TrimStart(' ', '\r', '\n').TrimEnd('\r', '\n');
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void ConnectGPIB()
		{
			// Locks on this, the same monitor taken by CommEthernetReInitFunction and by the
			// Synchronized raise methods.
			lock(this)
			{
				_intfc.commMode = Miroria.TASCommunications.CommModes.tasCommModeGPIBInOut;
				// The address is converted through its integer value, so the two enums must match
				// number for number.
				_intfc.GPIBAddress = (Miroria.TASCommunications.GPIBAddresses)(int)_gpibAddress;
				_intfc.RespTerm = InstrumentPrompt;
				_intfc.RemoveExtraChar = true;
				// The port is opened only if it is closed, so a repeated Connect reuses an open
				// port.
				if (_intfc.IsPortOpen==false)
					_intfc.openPort();
				_trans.RespTimeout = Miroria.TASCommunications.TimeoutValues.ccCmdResp;
			}
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendByteEthernet(Byte[] s)
		{
			TransactBytes(s, false);
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual Byte[] ReceiveByteEthernet(Byte[] s)
		{
			return TransactBytes(s, true);
		}

		// A binary command goes through the transaction's byte mode.
		private Byte[] TransactBytes(Byte[] s, bool respExpected)
		{
			Byte[] resp = null;
			// Byte mode is switched on before the array is handed over, so that this Transact
			// sends the array and not the cmd string.
			IsRespExpected = respExpected;
			_trans.IsCmdTypeString = false;
			try
			{
				_trans.SetByteArr(ref s);
				_intfc.Transact(ref __trans);
				// Without an expected response resp stays null, which is what SendByteEthernet
				// discards.
				if (respExpected) _trans.GetByteArrResp(ref resp);
			}
			finally
			{
				// The string send and receive methods never set IsCmdTypeString, so string mode is
				// restored here even if Transact throws.
				_trans.IsCmdTypeString = true;
			}
			return resp;
		}

		private void Trace(string s)
		{
			// With tracing off neither the listener nor the event sees anything, although callers
			// have already built the message text.
			if (!_isCommTraceEnabled) return;
			if (_listener != null) _listener.WriteLine(s);
			raise_OnCommTraceWrite(this, new CommTraceEventArgs(s));
		}
		
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendSerial(string s)
		{

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual string ReceiveSerial(string s)
		{
			return "";
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendByteSerial(Byte[] s)
		{

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual Byte[] ReceiveByteSerial(Byte[] s)
		{
			return null;
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void ConnectSerial()
		{

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void DisConnectSerial()
		{

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendGPIB(string s)
		{
			IsRespExpected = false;
			_trans.cmd = s;
			_intfc.Transact(ref __trans); 
			// Each GPIB string transaction is followed by a 10 ms pause before returning.
			System.Threading.Thread.Sleep(10);
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual string ReceiveGPIB(string s)
		{
			IsRespExpected = true;
			_trans.cmd = s;
			_intfc.Transact(ref __trans); 
			System.Threading.Thread.Sleep(10);

			return _trans.resp;

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendByteGPIB(Byte[] s)
		{
			// Bytes above 127 decode as '?' under ASCII, so only ASCII commands pass through
			// unchanged.
			SendGPIB(System.Text.Encoding.ASCII.GetString(s,0,s.Length));
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual Byte[] ReceiveByteGPIB(Byte[] s)
		{
			//Declare string variable called responseString;
			string ResponseString = null;

			// The reply goes through the string path and is re-encoded as ASCII; ExtractResponse
			// is not applied to it.
			ResponseString = ReceiveGPIB(System.Text.Encoding.ASCII.GetString(s,0,s.Length));
			return System.Text.Encoding.ASCII.GetBytes(ResponseString);
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void DisConnectGPIB()
		{
			Boolean portOpen=true;
			// Closing is skipped when the port is already closed.
			if (_intfc.IsPortOpen==portOpen)
				_intfc.GPIBClose();
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void SendEthernet(string s)
		{

			// Unlike the GPIB path, Ethernet transactions return without a pause.
			IsRespExpected = false;
			_trans.cmd = s;
			_intfc.Transact(ref __trans); 
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual string ReceiveEthernet(string s)
		{
			IsRespExpected = true;
			_trans.cmd = s;
			_intfc.Transact(ref __trans); 
			return _trans.resp;

		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void ConnectEthernet()
		{
			lock(this)
			{
				// Socket mode with manual ITC, the prompt as terminator and MAV-bit waiting with a
				// delay value of 1; the address and port come from the fields at each connect.
				_intfc.commMode = Miroria.TASCommunications.CommModes.ccRemoteSocket;
				_intfc.RemoteHostIpAddress = _ipAddr;
				_intfc.RemotePortNumber = _ipPort;
				_intfc.ITC = Miroria.TASCommunications.ITCValues.ccManualITC;
				_intfc.RespTerm = InstrumentPrompt;
				_intfc.RemoveExtraChar = true;
				_intfc.WaitForMAVbitClear = true;
				_intfc.TimeDelayForMAVbit = 1;

				if (_intfc.IsPortOpen==false)
					_intfc.openPort();

				_trans.RespTimeout = Miroria.TASCommunications.TimeoutValues.ccCmdResp;
			}
		}

		//We need to support reconnecting by calling the Connect function after a disconnect
		//To do this, we need to re-initialize TASInterface and TASTransaction objects..
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void CommEthernetReInitFunction ()
		{
			lock(this)
			{
				// Only the response timeout is carried to the new transaction; address, port and
				// prompt are applied again by ConnectEthernet from the fields.
				Miroria.TASCommunications.TimeoutValues respTimeout = _trans.RespTimeout;

				_intfc = null;
				_trans = null;

				_intfc = new Miroria.TASCommunications.TASInterfaceClass();
				_trans = new Miroria.TASCommunications.TASTransactionClass();

				//re-set the timeout value..
				_trans.RespTimeout = respTimeout;
			}
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void DisConnectEthernet()
		{
			Boolean portOpen=true;
			if (_intfc.IsPortOpen==portOpen)
				_intfc.closePort();
		}


		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public virtual void RaiseOnDisconnection()
		{
			// Both this and CommDllDisconnectHandler raise the same disconnection event.
			raise_OnDisconnection();
		}

		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		virtual public void CommDllDisconnectHandler()
		{
			raise_OnDisconnection();
		}

		/// <summary>
		/// Synchronized on an instance method locks on this, so trace events wait for any connect
		/// setup or rebuild that holds that lock.
		/// </summary>
		[MethodImpl(MethodImplOptions.Synchronized)]
		protected void raise_OnCommTraceWrite(object sender, CommTraceEventArgs e)
		{
			if(OnCommTraceWrite!=null)
				OnCommTraceWrite(sender, e);
		}

	
		[MethodImpl(MethodImplOptions.Synchronized)]
		protected void raise_OnDisconnection()
		{
			// With no subscribers nothing happens.
			if(OnDisconnection!=null)
				OnDisconnection();
		}


	}



}
