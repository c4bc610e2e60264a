/*
 * Represents one SR5500 unit: the constructor builds its parameter database, channel list,
 * communication link and function parts and points each back at this instance. Byte commands wait
 * in cmdQueue until PerformCmdIO sends them in order while holding the Comm lock.
 * EnqueueAndSendCmd either sends at once or, while disconnected or with smart download off, leaves
 * the command queued. Every change to the channel list calls ConfigureChannels, which rebuilds the
 * channel configuration bytes and structure. Configuration files are read into a
 * MiroriaSystemSchema, matched to an instrument handle and applied, or written out from one, and
 * events are raised while the instance lock is held.
 */
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.DriverFunction;

namespace Miroria.WirelessChEmulator
{
	#region SR5500

	//--------------------------------CLASS DEFINITION------------------------------------

	// 
	//<summary>The SR5500 is a class that derives from the Instrument class.  These classes represent a SR5500 instrument.
	// It holds the main API commands.</summary>
	//
	[ComSourceInterfaces(typeof(IInstrumentEvents)), ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500 : Instrument, _SR5500
	{
        /// <summary>
        /// The typed channel list; the constructor also stores it in base._channels, so both fields
        /// name one list.
        /// </summary>
        internal SR5500ChannelList _channels;
        internal bool shouldRecoverRTServer = false;  //Sometimes we want to keep the RTServer open.  E.g. when using SaveAs and LoadConfig.
        internal AutoResetEvent rtConnectionSignal = new AutoResetEvent(false);
        internal AutoResetEvent rtAbortSignal = new AutoResetEvent(false);
        internal int _tmpAbortCtr = 0;
        internal bool _isFileBeingOpened;
        internal bool _isRTThreadAlive;
        internal Mutex rtThreadModeChangeMutex = new Mutex(false);
        internal SR5500InstrOptions _instrOptions;
        internal string _currFirmwareVers;
        internal bool _keepConfigFileOpen = false;

        /// <summary>
        /// Static, so shared by every SR5500 in the process rather than kept per unit.
        /// </summary>
        internal static int _currSuiteUnitNum;
        internal static bool _loadingSuiteFile = false;
		internal bool _parallelConnectError = false;
		internal System.Exception _parallelConnectException;

		internal bool                _lastSys = true;                                   // default is last sys 
		internal bool                _syncState;

        internal ArrayList autosetInstrCmdEx;
        internal CultureInfo en_US_Locale;
        internal bool _includeStaticStCmdHeaderBytes;
        internal HybridDictionary normalMinStateDurDB;
        internal string _wceFile;
        internal string _defaultOptStrNoOptions;

		/// <summary>
		/// Sums each channel's NumLNEnabledPaths, e.g. channels with 3 and 5 enabled paths give 8;
		/// every channel must be an SR5500ChannelObj, since the cast result is dereferenced.
		/// </summary>
		internal short TotLNEnabledPaths()
		{
			short TotNumLNEnabled = 0;
			for (short i=0;i<_channels.Count;i++) TotNumLNEnabled +=(_channels[i] as SR5500ChannelObj).NumLNEnabledPaths;			
			return TotNumLNEnabled;
		}
		//
		// make a decision as to what we think the channel config type is
		//
		internal ChanConfigType ChanConfigMode()
		{
			// Zero channels give NotDefined, one gives OnechannelMode, more than two give
			// Undefined. With two, channel 0 must run from port 1 to port 1, RF or IF on either
			// side, or the result is Undefined. Channel 1 then picks the mode: port 2 to port 2 is
			// Generic, port 1 to port 2 is Restricted, port 2 to port 1 is Reverse. Example: ch0
			// RF1→IF1 with ch1 IF1→RF2 gives RestrictedChannelMode, while ch1 RF1→RF1 gives
			// Undefined.
			SR5500ChannelObj ch0 = null,ch1=null;
			if (_channels.Count == 0) return ChanConfigType.NotDefined;
			else if (_channels.Count == 1) return ChanConfigType.OnechannelMode;
			else if (_channels.Count > 2) return ChanConfigType.Undefined;
			else	
			{
			   ch0 = _channels[0] as SR5500ChannelObj;
			   ch1 = _channels[1] as SR5500ChannelObj;
                 if ((ch0.InputSource == ChanInputSourceType.RF1 || ch0.InputSource == ChanInputSourceType.IF1) && (ch0.OutputSink == ChanOutputSinkType.RF1 || ch0.OutputSink == ChanOutputSinkType.IF1))
			   {
					if ((ch1.InputSource == ChanInputSourceType.RF2 || ch1.InputSource == ChanInputSourceType.IF2) && (ch1.OutputSink == ChanOutputSinkType.RF2 || ch1.OutputSink == ChanOutputSinkType.IF2)) return ChanConfigType.GenericChannelMode;
					if ((ch1.InputSource == ChanInputSourceType.RF1 || ch1.InputSource == ChanInputSourceType.IF1) && (ch1.OutputSink == ChanOutputSinkType.RF2 || ch1.OutputSink == ChanOutputSinkType.IF2)) return ChanConfigType.RestrictedChannelMode;
					if ((ch1.InputSource == ChanInputSourceType.RF2 || ch1.InputSource == ChanInputSourceType.IF2) && (ch1.OutputSink == ChanOutputSinkType.RF1 || ch1.OutputSink == ChanOutputSinkType.IF1)) return ChanConfigType.ReverseChannelMode;
					return ChanConfigType.Undefined;
				}
				else  return ChanConfigType.Undefined;				
			}
		}
		#region unitinsync
        //
        // Hidden members and methods
        //
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public byte[]                    _cConBuf;       // unmanaged buffer cconcmd
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public byte[]                    _finalCConCmd;      // the final cconcmd
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public System.Array[]            _mstConfBuf;    // unmanaged buffer mstconfcmd
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public System.Array[]            _finalMstConfCmd;
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public int[]                     _numMstConfBytes;
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public System.Array[]            SHB;            // command to output level details
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public byte[]                    _outputLvlBuf;  // ouput level details buffer
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public Boolean                  _includeLevels = false; // include levels in parsing or not
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public Boolean					_includeIntDetails = false; // include internal details in parsing or not
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public Boolean					_includeRelPowCombDetails = false;
		/// <summary>
		/// ConfigureChannels sets this to true each time it rebuilds the channel buffers.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool                      _chanConfigHasChanged = false;   // Set this to false every time you query state levels/ dividers / temps.
		/// <summary>
		/// Rebuilt by ConfigureChannels with one ChannelInfo per channel, in channel order.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public ArrayList                 chanStructure = new ArrayList();
		/// <summary>
		/// When false, PerformCmdIO returns null without touching the queue and the string
		/// EnqueueAndSendCmd only queues, so commands build up until it is set again.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public bool                      isSmartDownloadEnabled = true;
		/// <summary>
		/// Byte commands waiting to be sent; every access locks this queue object, and PerformCmdIO
		/// drains it first in, first out.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public Queue                    cmdQueue = new Queue();

		#endregion
#region single or in sync specific methods ConnectToServer DisconnectFromServer
        //
        //*****************Event Handlers******************************
        //        
		private CoupledParamChangeHandler       coupledParamChangeHandler;
		/// <summary>
		/// Add and remove are synchronized instance methods, so they lock this object; Combine and
		/// Remove return a new delegate rather than changing the old one.
		/// </summary>
		public override event CoupledParamChangeHandler    OnCoupledParamChange
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				coupledParamChangeHandler = (CoupledParamChangeHandler) System.Delegate.Combine(coupledParamChangeHandler, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				coupledParamChangeHandler = (CoupledParamChangeHandler) System.Delegate.Remove(coupledParamChangeHandler, value);
			}
		}

		/// <summary>
		/// Handlers run on the raising thread while it holds the instance lock, so other
		/// synchronized members of this instance wait until every handler returns.
		/// </summary>
		[MethodImpl(MethodImplOptions.Synchronized)]
		protected override void raise_OnCoupledParamChange(object sender, CoupledParamEventArgs e)
		{
			if(coupledParamChangeHandler != null)
				coupledParamChangeHandler(sender, e);        
		}

		private AutosetProgressChangeHandler       autosetProgressChangeHandler;
		public override event AutosetProgressChangeHandler    OnAutosetProgressChange
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				autosetProgressChangeHandler = (AutosetProgressChangeHandler) System.Delegate.Combine(autosetProgressChangeHandler, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				autosetProgressChangeHandler = (AutosetProgressChangeHandler) System.Delegate.Remove(autosetProgressChangeHandler, value);
			}
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		protected override void raise_OnAutosetProgressChange(object sender, DriverFunction.AutosetProgressEventArgs e)
		{
			if(autosetProgressChangeHandler != null)
				autosetProgressChangeHandler(sender, e);        
		}

		/// <summary>
		/// Raised through Raise_onRecoverRTServer, with the same locked subscribe and raise pattern
		/// as the events above.
		/// </summary>
		private RecoverRTServerEventHandler                  recoverRTServerHandler;
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public override event RecoverRTServerEventHandler    OnRecoverRTServer
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add
			{
				recoverRTServerHandler = (RecoverRTServerEventHandler) System.Delegate.Combine(recoverRTServerHandler, value);
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove
			{
				recoverRTServerHandler = (RecoverRTServerEventHandler) System.Delegate.Remove(recoverRTServerHandler, value);
			}
		}

		[MethodImpl(MethodImplOptions.Synchronized)]
		protected override void raise_OnRecoverRTServer(object sender, System.EventArgs e)
		{
			if(recoverRTServerHandler != null)
				recoverRTServerHandler(sender, e);        
		}
		#endregion 
		#region External and Internal utility routines
        //
        //*****************Internal Utility Routines*******************
        //
        //

        internal override object UpPtr
        {

            // Gives the owning suite, or null when this unit has no owner or the owner is not an
            // SR5500Suite.
            get
            {
                return this._upPtr as SR5500Suite;
            }
        }


        internal bool KeepConfigFileOpen
        {
            get
            {
                return _keepConfigFileOpen;
            }
            set
            {
                _keepConfigFileOpen = value;
            }
        }
        static internal int CurrSuiteUnitNum
        {
            get
            {
                return _currSuiteUnitNum;
            }
            set
            {
                _currSuiteUnitNum = value;
            }
        }

       static internal bool LoadingSuiteFile
        {
            get
            {
                return _loadingSuiteFile;
            }
            set
            {
                _loadingSuiteFile = value;
            }
        }
		//
		// This method connects to the instrument in parallel threads.
		internal void ConnectParallel()
		{
			// Connects without throwing so it can run on its own thread. The flags are cleared
			// first so an earlier failure is not reported again. Any failure is stored for the
			// caller to read through ParallelConnectError and ParallelConnectException once the
			// thread ends, and a link that is already connected is left alone with no error.
			_parallelConnectError = false;
			_parallelConnectException = null;
			if (!Comm.IsConnected)
			{
				try
				{
					Comm.Connect();
				}
				catch (System.Exception genE)
				{
					_parallelConnectError = true;
					_parallelConnectException = genE;
				}
			}
		}

		internal bool ParallelConnectError
		{
			get
			{
				return _parallelConnectError;
			}
		}
		internal System.Exception ParallelConnectException
		{
			get
			{
				return _parallelConnectException;
			}
		}
		#region UTILITY ROUTINES
		internal bool LastSystem
		{
			set
			{
				// The command goes out before _lastSys changes, so if sending throws the stored
				// value stays; while disconnected the string command is only queued and the value
				// is still stored.
				string cmdStr = null;
				if (value) cmdStr = ":SYST:CONF:ESYS YES";
				else cmdStr = ":SYST:CONF:ESYS NO";
			    EnqueueAndSendCmd(cmdStr);
				_lastSys = value;
			}
			get
			{
				return _lastSys;
			}
		}


		internal void PreConnect5500()
		{
			SR5500Suite _tmp;
			string errStr;
			// Registered as the link's pre-connect hook: a unit whose suite is synchronized may
			// only connect through the suite, which marks its own calls with _suiteCall, so a
			// direct call throws MiroriaException before any connection is made.
			if (_upPtr != null)
			{
				_tmp = _upPtr as SR5500Suite;

				if ( (!_tmp._suiteCall) && (_tmp.IsInSync))
				{
					errStr = "This SR5500 is part of a Suite that is synchronized therefore a remote connection can not be established at this level.  Use SuiteConnect() instead.";
					throw new MiroriaException(errStr);
				}
			}
		}
		internal void PostDisconnect5500()
		{
		}
		#endregion
		#endregion InternalUtilityRoutines
		#region Emul Functions

		[EditorBrowsable(EditorBrowsableState.Advanced)]public override object ConvertCmdRcvd(Framework.ParamElement P, string str)
		{
			// Received parameter text is parsed by SR5500Params against the parameter's
			// definition.
			return SR5500Params.Parse(P, str);
		}

		//------------------------------------------------------------------
		/// <summary>
		/// This function sends the queued commands and reads the responses from the comm port
		/// </summary>
		/// <returns>Returns the responses, one per queued command</returns>
		//------------------------------------------------------------------ 
		[EditorBrowsable(EditorBrowsableState.Advanced)]public virtual System.Array[] PerformCmdIO()
		{
			System.Array[] done = null;
			int n;
			byte[]    newcmd, tempArray, cmd;
			int count;
            done = null;
            cmd = null;
            newcmd = null;
            // Returns null while disconnected or with smart download off, leaving queued commands
            // in place for a later call.
            if ((!Comm.IsConnected) || (!isSmartDownloadEnabled)) return null;
            // Locks are taken as Comm, then cmdQueue; EnqueueAndSendCmd also takes Comm before the
            // queue, so no shown path takes them in the reverse order.
            Monitor.Enter(Comm);
            try
            {
                // Priority is raised while the queue drains and set back to Normal, not to the
                // earlier priority, in the finally below.
                System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.AboveNormal;
                Monitor.Enter(cmdQueue);
                try
                {
                    // The count is read under the queue lock and other threads cannot add while it
                    // is held, so the loop fills exactly count slots.
                    count = cmdQueue.Count;
                    done = new Array[count];
                    n = 0;
                    while (cmdQueue.Count > 0)
                    {
                        cmd = cmdQueue.Dequeue() as byte[];
                        // Responses keep queue order, and an empty command is not sent but gets an
                        // empty response: queue [A, empty, B] gives [reply A, byte[0], reply B].
                        if (cmd.Length != 0) newcmd = Comm.Receive(cmd);
                        else
                        {
                            tempArray = new byte[0];
                            tempArray.Initialize();
                            newcmd = tempArray;
                        }
                        done.SetValue(newcmd, n);
                        n++;
                    }
                }
                finally
                {
                    Monitor.Exit(cmdQueue);
                    System.Threading.Thread.CurrentThread.Priority = System.Threading.ThreadPriority.Normal;
                }
                // Error checking runs after the queue is released but while Comm is still held,
                // and only when the queue held at least one command.
                if (count > 0) PerformErrorCheck(done);
            }
            finally
            {
                Monitor.Exit(Comm);
            }
            return done;
		}
		[EditorBrowsable(EditorBrowsableState.Advanced)]public virtual void EnqueueCmd(byte[] cmd)
		{
            Monitor.Enter(cmdQueue);
            try
            {
                cmdQueue.Enqueue(cmd);
            }
            finally
            {
                Monitor.Exit(cmdQueue);
            }
		}
		/// <summary>
		/// ASCII encoding turns any character outside 0–127 into '?' before queueing.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]public void EnqueueCmd(string cmd)
		{
			EnqueueCmd(ASCIIEncoding.ASCII.GetBytes(cmd));
		}
		[EditorBrowsable(EditorBrowsableState.Advanced)]public virtual void EnqueueCmd_2(string cmd)
		{
			EnqueueCmd(cmd);
		}
		/// <summary>
		/// Queues cmd behind any commands already waiting and sends them all. The result is the
		/// last reply, the one to cmd, while earlier replies only pass through error checking. When
		/// PerformCmdIO sends nothing the result is null and cmd stays queued. The queue lock is
		/// reentrant, so EnqueueCmd and PerformCmdIO take it again inside the lock statement
		/// without blocking.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]public virtual byte[] EnqueueAndSendCmd(byte[] cmd)
		{
			System.Array[] retVal = null;
			byte[] darr = null;
            Monitor.Enter(Comm);
            // The Comm monitor, inCommMutex and the queue lock are held across enqueue and send so
            // no other command slips in between.
            Comm.inCommMutex.WaitOne();
            try
            {
                lock (cmdQueue)
                {
                    EnqueueCmd(cmd);
                    retVal = PerformCmdIO();
                }
                if (retVal == null) darr = null;
                else darr = retVal[retVal.Length - 1] as byte[];
            }
            finally
            {
                Comm.inCommMutex.ReleaseMutex();
                Monitor.Exit(Comm);
            }
			return darr;
		}
		/// <summary>
		/// While disconnected or with smart download off, the text is queued and null returned.
		/// Otherwise it goes straight to the link, ahead of anything still queued. Its reply is
		/// turned into bytes only so PerformErrorCheck can read it in the same form as queued
		/// replies.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]public string EnqueueAndSendCmd(string cmd)
		{
			System.Array[] retVal;
			string  retStr = null;
			retVal = null;
			if ((!Comm.IsConnected) || (!isSmartDownloadEnabled))
			{
				EnqueueCmd(cmd);
				return null;
			}
            Monitor.Enter(Comm);
            Comm.inCommMutex.WaitOne();
            try
            {
                retStr = Comm.Receive(cmd);
                retVal = new Array[1];
                retVal[0] = ASCIIEncoding.ASCII.GetBytes(retStr);
                PerformErrorCheck(retVal);
            }
            finally
            {
                Comm.inCommMutex.ReleaseMutex();
                Monitor.Exit(Comm);
            }
            return retStr;
		}
		[EditorBrowsable(EditorBrowsableState.Advanced)]public virtual string EnqueueAndSendCmd_2(string cmd)
		{
			return EnqueueAndSendCmd(cmd);
		}

		/// <summary>
		/// Let other parts of the driver raise this instance's events, whose raise methods are
		/// protected here.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]public override void Fire_OnCoupledParamChange(object sender, CoupledParamEventArgs args)
		{
			raise_OnCoupledParamChange(sender, args);
		}
		[EditorBrowsable(EditorBrowsableState.Advanced)]public override void Fire_OnAutosetProgressChange(object sender, DriverFunction.AutosetProgressEventArgs args)
		{
			raise_OnAutosetProgressChange(sender, args);
		}
        /// <summary>
        /// Same value as IsExtFreqRangeAvailable, marshalled to COM as a VARIANT_BOOL.
        /// </summary>
        public override bool IsExtFreqRangeAvailable_2
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return IsExtFreqRangeAvailable;
            }
        }


        /// <summary>
        /// Opens a non-modal API viewer bound to this instance and returns at once while the form
        /// stays open.
        /// </summary>
        [ComVisible(false)]
        public override void LaunchAPIFrontPanel(string title)
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this);
            af.Text = title;
            af.Show();
            return;
        }

        public override void LaunchAPIFrontPanel()
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this);
            af.Show();
            return;
        }

        /// <summary>
        /// The debug variants pass pword to the viewer's constructor and otherwise match the plain
        /// ones.
        /// </summary>
        [ComVisible(false)]
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public override void LaunchAPIFrontPanelDebug(string pword, string title)
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this, pword);
            af.Text = title;
            af.Show();
            return;
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public override void LaunchAPIFrontPanelDebug(string pword)
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this, pword);
            af.Show();
            return;
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public override void LaunchAPIFrontPanel_2(string title)
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this);
            af.Text = title;
            af.Show();
            return;
        }

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public override void LaunchAPIFrontPanelDebug_2(string pword, string title)
        {
            API_viewer.API_viewer_Form af = null;
            af = new API_viewer.API_viewer_Form(this, pword);
            af.Text = title;
            af.Show();
            return;
        }
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public virtual void Raise_onRecoverRTServer(object sender, System.EventArgs args)
        {
            raise_OnRecoverRTServer(sender, args);
        }
        #endregion
        #region  File save and restore routines
        //------------------------------------------------------------------

        /// <summary>Loads a SR5500 Configuration file.
        ///<para> The Load command acts like a constructor: it creates, configures, and returns an instance.</para>
        /// </summary>
        /// <param name="strm">The stream that contains the SR5500 configuration.</param>
        /// <param name="instrHandle">You provide the IP address (handle) on LoadConfigFile.  The handle can be either
        /// the IP address (e.g. 10.100.30.15) or the name of the server (e.g. SR5500-000034).</param> 
        /// <returns>The SR5500 object created and configured from the file</returns>
        //------------------------------------------------------------------ 
        public static SR5500 LoadConfigFile(Stream strm, string instrHandle)
        {
            // The stream is rewound before reading, so it must support seeking (Seek throws
            // NotSupportedException otherwise), and a stream already read in part is read again
            // from the start.
            SR5500 mySR5500 = null;
            
            mySR5500 = new SR5500();
            strm.Seek(0, SeekOrigin.Begin);
            return TestLoadConfigFile(mySR5500, strm, instrHandle);
        }
        /// <summary>
        /// COM-facing wrappers that forward to the file-name overloads.
        /// </summary>
        public virtual void LoadConfigFile_COM(Instrument instr, string fileName, string instrHandle)
        {
            LoadConfigFile(instr, fileName, instrHandle);
        }
        public SR5500 LoadConfigFile_COM(string fileName, string instrHandle)
        {
            return LoadConfigFile(fileName, instrHandle);
        }
        [EditorBrowsable(EditorBrowsableState.Advanced)]public virtual SR5500 LoadConfigFile_COM_2(string fileName, string instrHandle)
        {
            return LoadConfigFile_COM(fileName, instrHandle);
        }
        /// <summary>
        /// Every SaveConfigFile overload ends in WriteConfig(strm, instrHandle, sch).
        /// </summary>
        public virtual void SaveConfigFile(Stream strm, string instrHandle, MiroriaSystemSchema sch)
        {
            SaveConfigFile(strm, instrHandle, sch, true);
        }
        [ComVisible(false)]
        public void SaveConfigFile(Stream strm, string instrHandle)
        {
            SaveConfigFile(strm, instrHandle, true);
        }
        [EditorBrowsable(EditorBrowsableState.Advanced)]public virtual void SaveConfigFile_2(Stream strm, string instrHandle)
        {
            SaveConfigFile(strm, instrHandle);
        }
        [EditorBrowsable(EditorBrowsableState.Advanced)]public virtual void SaveConfigFile_3(Stream strm, string instrHandle, MiroriaSystemSchema sch, string fileName)
        {
            SaveConfigFile(strm, instrHandle, sch, fileName);
        }
        /// <summary>
        /// Clears the whole schema first, so this must run before addDEESWOptions. That method
        /// links its row to MiroriaSystem[0], which this creates.
        /// </summary>
        internal void saveGenericSWOptions(MiroriaSystemSchema sch, string instrHandle)
        {
            sch.Clear();
            sch.MiroriaSystem.AddMiroriaSystemRow("1.30.2");
            sch.SoftwareOptions.AddSoftwareOptionsRow(instrHandle, sch.MiroriaSystem[0]);
            // The generic software row links to the last SoftwareOptions row, the one just added;
            // after Clear that is index 0.
            long cnt2 = sch.SoftwareOptions.Count;
            sch.GenericSoftware.AddGenericSoftwareRow(Identity.DriverVersion, sch.SoftwareOptions[(int)(cnt2 - 1)]);
        }
        internal void addDEESWOptions(MiroriaSystemSchema sch, string instrHandle)
        {
            // Adds its own SoftwareOptions row under MiroriaSystem[0] and links the DEE row to it
            // through Count - 1, e.g. after saveGenericSWOptions there are two rows and index 1 is
            // used. The DEE row records the SSX file, channel count, play mode as text and the SMC
            // file name last derived by the DEE part.
            sch.SoftwareOptions.AddSoftwareOptionsRow(instrHandle, sch.MiroriaSystem[0]);
            long cnt2 = sch.SoftwareOptions.Count;
            sch.DEESoftwareOptions.AddDEESoftwareOptionsRow(DEE.SSXFile, "1.20.0", 1, NumChannels, DEE.DEEPlayMode.ToString(), (this.DEE as SR5500DriverDEE)._smcFile, sch.SoftwareOptions[(int)(cnt2 - 1)]);
        }

		public override DriverCorrelation Correlation
		{
			get
			{
				return _correlation;
			}
		}

        #endregion
        [EditorBrowsable(EditorBrowsableState.Advanced)]
		public override bool IsActiveInSuite
		{
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return _isActiveInSuite;
            }
			[param: MarshalAs(UnmanagedType.VariantBool)]
            set
            {
                SR5500Suite _tmp;
                // Setting the current value again returns early, so the suite is asked to resize
                // its correlation matrix only on a real change; a unit without a suite just stores
                // the flag.
                if (_isActiveInSuite == value) return;
                _isActiveInSuite = value;
                if (_upPtr != null)
                {
                    _tmp = _upPtr as SR5500Suite;
                    _tmp.resizeCorrMatrixKludge();
                }
            }
		}



        public virtual void FillChanIntDetails()
        {
            NotImplemented("FillChanIntDetails");
        }

        public virtual void FillChanRelPowCombineDetails()
        {
            NotImplemented("FillChanRelPowCombineDetails");
        }

        public virtual void HaveChanIntDetailsChanged()
        {
            NotImplemented("HaveChanIntDetailsChanged");
        }

        public virtual void HaveChanRelPowCombineDetailsChanged()
        {
            NotImplemented("HaveChanRelPowCombineDetailsChanged");
        }


        public virtual void Init5500WithoutFailure()
        {
            NotImplemented("Init5500WithoutFailure");
        }

        public virtual Miroria.WirelessChEmulator.SR5500InstrOptions InstrOptions
        {
            get { return _instrOptions; }
        }





        /// <summary>
        /// Opens the file read-only and closes it after loading, even when loading throws.
        /// </summary>
        public static SR5500 LoadConfigFile(string fileName, string instrHandle)
        {
            using (FileStream strm = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                return LoadConfigFile(strm, instrHandle);
            }
        }

        public static void LoadConfigFile(Instrument instr, string fileName, string instrHandle)
        {
            using (FileStream strm = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                LoadConfigFile(instr, strm, instrHandle);
            }
        }

        /// <summary>
        /// Parses the whole stream into a schema, picks the instrument section matching instrHandle
        /// and applies it; instr must be an SR5500, or the cast throws InvalidCastException.
        /// </summary>
        public static void LoadConfigFile(Instrument instr, Stream strm, string instrHandle)
        {
            MiroriaSystemSchema sch = ReadConfig(strm);
            ((SR5500)instr).ApplyConfig(FindInstrument(sch, instrHandle));
        }

        /// <summary>
        /// Returns the same instance it was given, now configured.
        /// </summary>
        internal static SR5500 TestLoadConfigFile(SR5500 instr, Stream strm, string instrHandle)
        {
            LoadConfigFile(instr, strm, instrHandle);
            return instr;
        }

        [ComVisible(false)]
        public void SaveConfigFile(Stream strm, string instrHandle, bool keepRTServer)
        {
            // Without a schema argument, a new empty one is created for the write.
            SaveConfigFile(strm, instrHandle, new MiroriaSystemSchema(), keepRTServer);
        }

        [ComVisible(false)]
        public void SaveConfigFile(Stream strm, string instrHandle, MiroriaSystemSchema sch, string fileName)
        {
            SaveConfigFile(strm, instrHandle, sch, true);
        }

        [ComVisible(false)]
        public void SaveConfigFile(Stream strm, string instrHandle, MiroriaSystemSchema sch, bool keepRTServer)
        {
            WriteConfig(strm, instrHandle, sch);
        }

        /// <summary>
        /// A unit on its own, not yet connected: its link (prompt "SR5500>"), its channel list and
        /// the parts that hold its functions. The parameter database starts empty.
        /// </summary>
        public SR5500()
        {
            // The parameter database comes first because the range checker and the correlation
            // part are both handed it below.
            paramDB = SR5500Params.Create(SR5500Params.Unit, this);
            _channels = new SR5500ChannelList();
            _channels.UpPtr = this;
            base._channels = _channels;
            _comm = new Miroria.Communication.DriverComm("SR5500>");
            _comm.UpPtr = this;
            // The link calls back into this instance before connecting, on init and uninit, and
            // after disconnecting.
            _comm.OnInstrumentPreConnect = new Miroria.Communication.InstrumentPreConnectDelegate(PreConnect5500);
            _comm.OnInstrumentInit = new Miroria.Communication.InstrumentInitDelegate(Init5500);
            _comm.OnInstrumentUnInit = new Miroria.Communication.InstrumentUnInitDelegate(UnInit5500);
            _comm.OnInstrumentPostDisconnect = new Miroria.Communication.InstrumentPostDisconnectDelegate(PostDisconnect5500);
            _identity = new SR5500DriverIdentity();
            _identity.UpPtr = this;
            _operation = new SR5500DriverOperation();
            _operation.UpPtr = this;
            _utility = new SR5500DriverUtility();
            _utility.UpPtr = this;
            _rangechecker = new DriverRangeChecker(true, this, paramDB);
            Miroria.WirelessChEmulator.RealTime.SR5500DriverRealTime realTime = new Miroria.WirelessChEmulator.RealTime.SR5500DriverRealTime();
            realTime._upPtr = this;
            _realTime = realTime;
            _realTime._upPtr = this;
            _emulation = new SR5500DriverEmulation(this);
            _dee = new SR5500DriverDEE(this);
            _correlation = new SR5500DriverCorrelation();
            _correlation._upPtr = this;
            _correlation.paramDB = paramDB;
            _correlation.RangeChecker = _rangechecker;
            // Eight correlation values, the same count a channel's CorrCoeff returns.
            _correlation._CorrParam = new double[8];
            _instrOptions = new SR5500InstrOptions(this);
            _asyncCmdInfo = new DriverAutosetCmdInfo();
            en_US_Locale = new CultureInfo("en-US");
            autosetInstrCmdEx = new ArrayList();
        }

        public override void AddChannel(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, int numPaths)
        {
            _channels.Add(new SR5500ChannelObj(inputSource, outputSink, numPaths, this));
        }

        public override void ClearChannels()
        {
            _channels.Clear();
        }

        /// <summary>
        /// Called whenever the channel list changes: rebuilds the channel configuration (three
        /// bytes a channel) and the channel structure the real-time part reads, and sends the new
        /// state to a connected unit.
        /// </summary>
        public override void ConfigureChannels()
        {
            // Builds the buffer and structure in locals and assigns them only after every channel
            // succeeds, so a throw from ConfigurePaths leaves the old _cConBuf and chanStructure
            // while the channel list rolls itself back. Two channels give a 6-byte buffer, with
            // channel 1 at bytes 3 to 5.
            ArrayList structure = new ArrayList();
            byte[] buf = new byte[_channels.Count * 3];
            for (int i = 0; i < _channels.Count; i++)
            {
                ChannelObj ch = _channels[i];
                ch.ConfigurePaths();
                ch.CreateChannelConfCmd(i, buf);
                // Each entry carries only source, sink and path count; the remaining fields are
                // zero or false.
                structure.Add(new ChannelInfo(ch.InputSource, ch.OutputSink, ch.NumPaths, 0, 0, false, 0, 0, false));
            }
            _cConBuf = buf;
            chanStructure = structure;
            _chanConfigHasChanged = true;
            CheckAndSendChannels();
        }

        /// <summary>
        /// The options the unit reported (SR5500InstrOptions).
        /// </summary>
        public override bool IsExtFreqRangeAvailable
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get { return _instrOptions.IsExtFreqRangeAvailable; }
            // The setter writes the options object's field directly and sends nothing to the unit.
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set { _instrOptions._isExtFreqRangeAvailable = value; }
        }

        public override bool IsMidFreqRangeAvailable
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get { return _instrOptions.IsMidFreqRangeAvailable; }
        }

        public static void ValidateConfigFile(string fileName)
        {
            using (FileStream strm = new FileStream(fileName, FileMode.Open, FileAccess.Read))
            {
                ValidateConfigFile(strm);
            }
        }

        public static void ValidateConfigFile(Stream strm)
        {
            // Any exception from ReadConfig reaches the caller; the parsed schema is discarded.
            ReadConfig(strm);
        }
	} // end class SR5500
	#endregion
} // end namespace
