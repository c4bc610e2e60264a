/*
 * Holds the SR5500's DEE state: the SSX and SMC file names, the file key, state counts and compile
 * progress. Compiler messages arrive through TrapAndRaiseDEEMessages, which stamps them with the
 * current state and percentage. They then pass the filter in Fire_OnDEECompileProgressChange,
 * whose trace switch level decides which become the current status and reach subscribers. A
 * coupled parameter change other than a correlation produces a non-recoverable error message and
 * stops the calling thread. deriveSMCFileName builds the SMC path from the instrument's WCE file
 * and the file key and records it.
 */
using System;
using System.IO;
using System.IO.Ports;
using System.IO.Compression;
using System.Runtime.InteropServices;
using System.Threading;
using System.Diagnostics;
using Microsoft.Win32;
using System.ServiceProcess;
using System.Windows.Forms;
using System.Media;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator {
	[ComSourceInterfaces("Miroria.WirelessChEmulator.IDEEEvents")]
	[ClassInterface(ClassInterfaceType.None)]
public partial class SR5500DriverDEE: DriverDEE, _SR5500DriverDEE
	{	
	internal SR5500DriverDEE(object upPtr) : base(upPtr)
	{
		// Verbose by default, so every message passes the filter until a caller lowers the level.
		_compilerMsgLevSwitch = new System.Diagnostics.TraceSwitch("DEECompiler", "DEE compiler messages");
		_compilerMsgLevSwitch.Level = System.Diagnostics.TraceLevel.Verbose;
	}

	internal bool _isEnabled;
	internal string _ssxFile, _smcFile;
	internal bool _isCompileInProgress;
	internal DriverFunction.DEECompileProgressEventArgs _currentCompileStatus;
	internal double _percentComplete;
	internal MiroriaSystemSchema _ssxDB;
	internal int _messageCtr, _currStateNum, _numStates;
	internal int[] state0_1_cmd_len;
	internal string _fileKey;
	internal long[] smc_len;
	internal string ftpServerLoc;

	internal ThreadStart compilerThreadStart;
	internal Thread compilerThread;	
		
		// Event implementer
		#region Event implementer
		private DEECompileProgressChangeHandler deeCompileProgressChangeHandler;   
		internal override void Fire_OnDEECompileProgressChange(object sender, DriverFunction.DEECompileProgressEventArgs args) {
		TraceLevel tl;
		
				// At Error, warnings, information and recoverable errors are dropped; at Warning
				// and Info only FieldMissingWarning is dropped; Verbose, Off and any other level
				// pass everything. A message that passes becomes CurrentCompileStatus before
				// subscribers see it, and a dropped one changes nothing.
				tl = _compilerMsgLevSwitch.Level;
				switch(tl){
					case TraceLevel.Error:
						if(args.CompileStatus==DriverFunction.DEECompileStatusType.FieldMissingWarning || 
							args.CompileStatus==DriverFunction.DEECompileStatusType.GeneralWarning || 
							args.CompileStatus==DriverFunction.DEECompileStatusType.RecoverableError ||
							args.CompileStatus==DriverFunction.DEECompileStatusType.Information)
							break;
						else
							_currentCompileStatus = args;
							raise_OnDEECompileProgressChange(sender, args);
							break;
					case TraceLevel.Warning:						
						if(args.CompileStatus==DriverFunction.DEECompileStatusType.FieldMissingWarning)
							break;
						else
							_currentCompileStatus = args;
							raise_OnDEECompileProgressChange(sender, args);
							break;
					case TraceLevel.Info:
						if(args.CompileStatus==DriverFunction.DEECompileStatusType.FieldMissingWarning)
							break;
						else
							_currentCompileStatus = args;
							raise_OnDEECompileProgressChange(sender, args);
						break;
					default:
						_currentCompileStatus = args;
						raise_OnDEECompileProgressChange(sender, args);
						break;
				}
		}
		#endregion

		// INTERNAL functions
		 private void closeStateFile(FileStream fs, StreamReader sr){
			
			// The reader is closed before the stream under it, and either may be null.
			if (sr!=null)
				sr.Close();
			if (fs!=null)
				fs.Close();
		}

		private string deriveSMCFileName() {
		string smcName = null, spath = null, path2 = null, modName = null;
		SR5500 ch = null;

			ch = _upPtr as SR5500;

			// A null and an empty key give the same name: the default SMC name in the WCE file's
			// directory, or resolved against the current directory when there is no WCE file. With
			// a key, the key and an underscore go in front, e.g. WCE file C:\cfg\a.wce and key k1
			// give C:\cfg\k1_default_SR5500API_NoWCEFile.smc. Every branch also stores the result
			// in _smcFile.
			if (_fileKey==null) {	
				modName="default_SR5500API_NoWCEFile.smc"; 
				if (ch._wceFile==null)
					smcName = Path.GetFullPath(modName);
				else if (ch._wceFile.Length==0)
					smcName = Path.GetFullPath(modName);
				else {				
					spath = Path.GetDirectoryName(ch._wceFile);
					modName = "\\" + modName; 
					smcName = spath + modName;
				}
				_smcFile = smcName; 
				return smcName; 
			}
			else if (_fileKey.Length==0) {	
				modName="default_SR5500API_NoWCEFile.smc"; 
				if (ch._wceFile==null)
					smcName = Path.GetFullPath(modName);
				else if (ch._wceFile.Length==0)
					smcName = Path.GetFullPath(modName);
				else{				
					path2 = Path.GetDirectoryName(ch._wceFile);
					modName = "\\" + modName; 
					smcName = path2 + modName;
				}
				_smcFile = smcName;
				return smcName; 
			}
			else {
				modName="default_SR5500API_NoWCEFile.smc";
				if (ch._wceFile==null){
					spath = Path.GetFullPath(modName);
					spath = Path.GetDirectoryName(spath);
				}
				else if (ch._wceFile.Length==0) {
					spath = Path.GetFullPath(modName);
					spath = Path.GetDirectoryName(spath);
				}
				else {
					spath = Path.GetDirectoryName(ch._wceFile);
				}
				modName = "_" + modName; 
				modName = _fileKey + modName; 
				modName = "\\" + modName; 
				smcName = spath + modName;
				_smcFile = smcName;
				return smcName; 			
			} 
		}

		//////////////////////////////////////////
		// PUBLIC PROPERTIES
		//////////////////////////////////////////
		/// <summary>
		/// Determines whether a file will be loaded.
		/// </summary>
		public override bool IsEnabled{	
			[return:MarshalAs(UnmanagedType.VariantBool)]
			get{
				return _isEnabled;
			}
			[param:MarshalAs(UnmanagedType.VariantBool)]
			set{
				SetEnabled(value);
			}
		}

		[return:MarshalAs(UnmanagedType.VariantBool)]
		public override bool GetNeedsCompilation() {
			return NeedsCompilation;
		}

		public override string SSXFile{
			get {
				return _ssxFile;
			}
			set {
				LoadSSXFile(value);
			}
		}

       /// <summary>
        /// This switch determines the message filtering level of the compiler's status events.
		/// e.g. whether to include Information-type messages, Warnings, or only Errors.
        /// </summary>
        public override TraceSwitch CompilerMsgLevSwitch{
            get{
				return _compilerMsgLevSwitch;
			}
			set{
				_compilerMsgLevSwitch = value;
			}
		}

		
		public override DriverFunction.DEECompileProgressEventArgs CurrentCompileStatus {
			get{
				return _currentCompileStatus;
			}
		}

		internal override bool IsCompileInProgress{
			[return:MarshalAs(UnmanagedType.VariantBool)] 
			get{
				return _isCompileInProgress;
			}
			[param:MarshalAs(UnmanagedType.U1)]
			set{
				_isCompileInProgress = value;
			}
		}

		/// <summary>
		/// Propagates status messages from the compiler.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="args"></param>
		internal void TrapAndRaiseDEEMessages(object sender, DriverFunction.DEECompileProgressEventArgs args){
				
			// Continues the count after the compiler's counter, so messages this part makes itself
			// are numbered next; state number and percentage come from this part, not the
			// compiler.
			_messageCtr = args.currCtr + 1;
			args.StateNumber = _currStateNum;
			args.PercentComplete = _percentComplete;
							
			Fire_OnDEECompileProgressChange(this, args);
		} 

		internal void TrapAndRaiseCoupledParamMessages(object sender, CoupledParamEventArgs args){
		string[] chunkyTxt=null;
		string scratch = null;
		int ctr;
		
				// Channel and AWGN correlation changes are let through silently; any other coupled
				// change ends compilation.
				switch(args.Parameter){
					case "Channel Correlation":						
						break;
					case "AWGN Correlation":						
						break;
					default:
						chunkyTxt = new string[4]{"Changing this parameter causes changing of the dependent parameter ",
							args.Parameter, " in Channel ",
							(args.ChannelNum).ToString() + " Path " + (args.PathNum).ToString() + 
							". Compilation is being aborted. \r\nCoupled parameter message: \r\n" + 
							args.ToString() };
						scratch = System.String.Concat(chunkyTxt);
						// Takes the current count and advances it, so the next message gets the
						// following number.
						ctr = _messageCtr++;
						Fire_OnDEECompileProgressChange(this, new DriverFunction.DEECompileProgressEventArgs(ctr, scratch, _percentComplete, 
						DriverFunction.DEECompileStatusType.NonRecoverableError, _currStateNum));
						// Thread.Abort ends the thread that reported the change, after the error
						// message has been raised on it.
						Thread.CurrentThread.Abort();
						break;
				}		
		}

		/// <summary>
		/// Property for obtaining the number of states.
		/// </summary>
		public override int NumStates{
			get{
				return _numStates;
			}
		}

		public override string FileKey {
			get {
				return _fileKey;
			}
			set {
				_fileKey = value;
			}
		}

		/// <summary>
		/// Hook for DEE to receive messages asynchronously from compiler, or
		/// in some cases, synchronously if message is fatal.
		/// </summary>
		public override event DEECompileProgressChangeHandler OnDEECompileProgressChange {
				// Synchronized, so subscribing locks this instance; += and -= combine and remove
				// delegates.
				[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
					add{ 
						deeCompileProgressChangeHandler +=value; 
					} 
				[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 
				remove{ 
						deeCompileProgressChangeHandler -=value; 
					}
			}


		[System.Runtime.CompilerServices.SpecialName]
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)] 		
        protected override void raise_OnDEECompileProgressChange(System.Object sender, DriverFunction.DEECompileProgressEventArgs e) {

			// Handlers run while the raising thread holds the instance lock.
			if(deeCompileProgressChangeHandler != null){ 
				deeCompileProgressChangeHandler(sender, e);
			} 
		} 
	}
}
