/*
 * Forms the root of one instrument's driver object tree. It holds the communication, identity,
 * utility, range-checking, operation, real-time, emulation, DEE and correlation components along
 * with the channel list, and hands them out through read-only properties. Many public members
 * throw FeatureAbsentException through NotImplemented and are virtual so that a model-specific
 * subclass can supply them. Suite membership is kept in UpPtr, UnitNum and IsActiveInSuite, and
 * DriverSuiteDEE reads IsActiveInSuite, Comm and DEE when it drives every unit. Events are raised
 * through protected raise_ methods, and public Fire_ methods let other objects raise them too.
 */
using System;
using System.ComponentModel;
using Microsoft.Win32;
using System.Resources;
using System.Runtime.InteropServices;
using System.Threading;
using System.Xml.Serialization;
using System.Collections.Specialized;

using Miroria.Communication;
using Miroria.TASCommunications;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.RealTime;

namespace Miroria.WirelessChEmulator
{
/// <summary>
/// Root level instrument object of this driver. 
/// Starting point for all driver function calls.
/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("Miroria.WirelessChEmulator.IInstrumentEvents")]
	public partial class Instrument : _Instrument
	{
        #region Private/Internal Members

        internal HybridDictionary      paramDB;      // internal so that other member functions can have the same view.
        internal ParamElement          tmpParam;
        /// <summary>
        /// Backs NumChannels and the Channel indexer, both of which read it without a null check,
        /// so it must be set before either is used.
        /// </summary>
        internal ChannelList           _channels;   

        /// <summary>
        /// The component fields below are read by the matching properties in this class; an
        /// unassigned one makes its property return null.
        /// </summary>
        internal DriverComm            _comm;
        internal DriverIdentity        _identity;
        internal DriverUtility         _utility;
        internal DriverRangeChecker    _rangechecker;
        internal DriverOperation       _operation;
        internal DriverRealTime        _realTime;
        internal ThreadStart           realTimeThreadStart;
        internal Thread                realTimeThread;
        internal DriverEmulation       _emulation;
        internal DriverDEE             _dee;
        internal DriverCorrelation     _correlation;

        /// <summary>
        /// Backs IsConfigured, which any caller may set or clear; the property attaches no checks
        /// to it.
        /// </summary>
        internal bool                _isConfigured;
        internal bool                wasParamDownloadEnabled;
        internal bool                wasParamDownloadEnabledBeforeAutoset;
        
        internal bool         _ConnectionSuccessful = false;       // used to represent whether the connection is sucessful or not
        internal object       _upPtr  = null;                      // user's pointer

        /// <summary>
        /// Starts false, so a new unit takes no part in suite-wide DEE commands until
        /// IsActiveInSuite is set.
        /// </summary>
        internal bool _isActiveInSuite = false;

        [EditorBrowsable(EditorBrowsableState.Never)]
        public bool IsDirty;

        #endregion Private/Internal Members
        
        #region Public Methods
        /// <summary>
        /// Used for those features that are not supported by the SR5500.
        /// Whenever a specific unavailable behavior is encountered, the driver 
        /// will throw a standard "Feature not available" exception.
        /// </summary>
        internal void NotImplemented(String s)
        {
            throw new FeatureAbsentException(s);
        }
        
        /// <summary>
        /// Indicates if the external frequency range is available.
        /// </summary>
        /// <returns>bool</returns>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual bool IsExtFreqRangeAvailable_2 
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                // Forwards to IsExtFreqRangeAvailable, which throws in this class, so this also
                // throws unless a subclass overrides that property. VariantBool marshals the
                // result as a COM VARIANT_BOOL.
                return IsExtFreqRangeAvailable;
            }
        }
        #endregion Public Methods

        #region Public Properties

        /// <summary>
        /// The "AsyncCmdInfo" property is returned as a DriverAsyncCmdInfo object reference.
        /// </summary>
        public virtual DriverAsyncCmdInfo AsyncCmdInfo
        {
            get
            {
                // Returns the stored object as it is; this getter neither creates nor refreshes
                // it.
                return this._asyncCmdInfo;
            }
        }

        #endregion Public Properties

        #region OnCoupledParamChange Event
        public virtual event Miroria.WirelessChEmulator.CoupledParamChangeHandler OnCoupledParamChange;
        /// <summary>
        /// Raising goes through this method because C# lets only the declaring class invoke an
        /// event. With no subscriber, nothing happens.
        /// </summary>
        protected virtual void raise_OnCoupledParamChange(Object sender, CoupledParamEventArgs e)
        {
            if (OnCoupledParamChange != null) OnCoupledParamChange(sender, e);
        }
        #endregion OnCoupledParamChange Event

        #region OnAutosetProgressChange Event
        public virtual event Miroria.WirelessChEmulator.AutosetProgressChangeHandler OnAutosetProgressChange;
        protected virtual void raise_OnAutosetProgressChange(Object sender, AutosetProgressEventArgs e)
        {
            // Follows the same pattern as raise_OnCoupledParamChange and does nothing when no
            // handler is attached.
            if (OnAutosetProgressChange != null) OnAutosetProgressChange(sender, e);
        }
        #endregion OnAutosetProgressChange Event
        #region Events

        #region OnRecoverRTServer Event
        /// <summary>
        /// Specialized event handling of OnRecoverRTServer event. 
        /// The events handler declared are:
        /// 
        /// ============================================
        /// WirelessChEmulator.RecoverRTServerEventHandler
        /// ============================================
        /// public delegate void RecoverRTServerEventHandler(Object sender, System.EventArgs e)
        /// 
        /// </summary>
        #region Additional Specialized Event(s)
        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual event RecoverRTServerEventHandler OnRecoverRTServer;

        /// <summary>
        /// Hidden from editor completion like the event, and it passes the sender and arguments to
        /// the subscribers unchanged.
        /// </summary>
        protected virtual void raise_OnRecoverRTServer(Object sender, System.EventArgs e)
        {
            if (OnRecoverRTServer != null) OnRecoverRTServer(sender, e);
        }

        #endregion Specialized Event(s)
        #endregion OnRecoverRTServer Event

        #region Provide a "foundation" for all OnCoupledParamChange 
        /// <summary>
        /// These hold the cancel request, busy flag, timeout count, and timer with callback for an
        /// asynchronous command.
        /// </summary>
        internal bool shouldCancelAsyncCommand;
        internal bool isAsyncCmdInProgress;
        internal int asyncCmdTimeoutCtr;
        internal TimerCallback asyncCmdTimerCallback;
        internal Timer asyncCmdTimer;
        internal DriverAsyncCmdInfo _asyncCmdInfo;
        #endregion Provide a "foundation" for all OnCoupledParamChange Events
        #endregion Events

        public virtual void AbortRTServer()
        {
            NotImplemented("AbortRTServer");
        }

        /// <summary>
        /// AddChannel, ClearChannels and ConfigureChannels all throw here, so these members leave
        /// _channels unchanged.
        /// </summary>
        public virtual void AddChannel(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, int numPaths)
        {
            NotImplemented("AddChannel");
        }

        public virtual int AsyncCmdTimeInterval
        {
            // The default return is never reached, since NotImplemented always throws; it is there
            // because every getter path needs a value.
            get { NotImplemented("AsyncCmdTimeInterval"); return default(int); }
            set { NotImplemented("AsyncCmdTimeInterval"); }
        }

        public virtual int AsyncCmdTimeout
        {
            get { NotImplemented("AsyncCmdTimeout"); return default(int); }
            set { NotImplemented("AsyncCmdTimeout"); }
        }

        public virtual void CancelAsyncCmd()
        {
            NotImplemented("CancelAsyncCmd");
        }

        public virtual void ClearChannels()
        {
            NotImplemented("ClearChannels");
        }

        public virtual Miroria.Communication.DriverComm Comm
        {
            // Returns the stored DriverComm; DriverSuiteDEE checks its IsConnected before enabling
            // or disabling a unit's DEE.
            get { return _comm; }
        }

        public virtual void ConfigureChannels()
        {
            NotImplemented("ConfigureChannels");
        }

        public virtual object ConvertCmdRcvd(Miroria.WirelessChEmulator.Framework.ParamElement P, string str)
        {
            NotImplemented("ConvertCmdRcvd");
            return default(object);
        }

        public virtual DriverCorrelation Correlation
        {
            get { return _correlation; }
        }

        /// <summary>
        /// CreateCmd, CreateRcvCmd and CreateStateCmd throw in this class, so a subclass must
        /// override them before command text can be built.
        /// </summary>
        public virtual void CreateCmd(Miroria.WirelessChEmulator.Framework.ParamElement P)
        {
            NotImplemented("CreateCmd");
        }

        public virtual string CreateRcvCmd(Miroria.WirelessChEmulator.Framework.ParamElement P)
        {
            NotImplemented("CreateRcvCmd");
            return default(string);
        }

        public virtual void CreateStateCmd()
        {
            NotImplemented("CreateStateCmd");
        }

        public virtual DriverDEE DEE
        {
            get { return _dee; }
        }

        /// <summary>
        /// DisableParamDownload and EnableParamDownload both throw before doing anything else.
        /// </summary>
        public virtual void DisableParamDownload()
        {
            NotImplemented("DisableParamDownload");
        }

        public virtual DriverEmulation Emulation
        {
            get { return _emulation; }
        }

        public virtual void EnableParamDownload()
        {
            NotImplemented("EnableParamDownload");
        }

        public virtual void ExposeAllParams()
        {
            NotImplemented("ExposeAllParams");
        }

        public virtual void ExposeDirtyParams()
        {
            NotImplemented("ExposeDirtyParams");
        }

        public virtual void FillChanOutputLvl(System.Byte[] buf, ref bool force)
        {
            NotImplemented("FillChanOutputLvl");
        }

        public virtual void FillCmdQueue()
        {
            NotImplemented("FillCmdQueue");
        }

        public virtual Miroria.WirelessChEmulator.DriverFunction.DriverIdentity Identity
        {
            get { return _identity; }
        }

        public virtual bool IsActiveInSuite
        {
            // DriverSuiteDEE reads this flag to choose which units the suite-wide DEE commands,
            // state and play-mode queries cover.
            get { return _isActiveInSuite; }
            set { _isActiveInSuite = value; }
        }

        public virtual bool IsConfigured
        {
            // A plain flag: setting it stores the value without configuring anything.
            get { return _isConfigured; }
            set { _isConfigured = value; }
        }

        public virtual bool IsExtFreqRangeAvailable
        {
            // Both the getter and the setter throw, and IsExtFreqRangeAvailable_2 forwards here.
            get { NotImplemented("IsExtFreqRangeAvailable"); return default(bool); }
            set { NotImplemented("IsExtFreqRangeAvailable"); }
        }

        public virtual bool IsMidFreqRangeAvailable
        {
            get { NotImplemented("IsMidFreqRangeAvailable"); return default(bool); }
        }

        /// <summary>
        /// Every LaunchAPIFrontPanel variant and overload in this class throws
        /// FeatureAbsentException naming the method.
        /// </summary>
        public virtual void LaunchAPIFrontPanel()
        {
            NotImplemented("LaunchAPIFrontPanel");
        }

        public virtual void LaunchAPIFrontPanelDebug(string pword)
        {
            NotImplemented("LaunchAPIFrontPanelDebug");
        }

        public virtual void LaunchAPIFrontPanelDebug_2(string pword, string title)
        {
            NotImplemented("LaunchAPIFrontPanelDebug_2");
        }

        public virtual void LaunchAPIFrontPanel_2(string title)
        {
            NotImplemented("LaunchAPIFrontPanel_2");
        }

        public virtual int NumChannels
        {
            // Count comes from the extension property in ListCountExtensions, which calls
            // ChannelList.get_Count().
            get { return _channels.Count; }
        }

        public virtual Miroria.WirelessChEmulator.DriverFunction.DriverOperation Operation
        {
            get { return _operation; }
        }

        public virtual RFFrequencyModeType RFFrequencyMode
        {
            get { NotImplemented("RFFrequencyMode"); return default(RFFrequencyModeType); }
            set { NotImplemented("RFFrequencyMode"); }
        }

        public virtual Miroria.WirelessChEmulator.Framework.DriverRangeChecker RangeChecker
        {
            get { return _rangechecker; }
        }

        public virtual void ReCalcPathLoss()
        {
            NotImplemented("ReCalcPathLoss");
        }

        public virtual Miroria.WirelessChEmulator.RealTime.DriverRealTime RealTime
        {
            get { return _realTime; }
        }

        public virtual RefStatusType RefStatus
        {
            get { NotImplemented("RefStatus"); return default(RefStatusType); }
        }

        public virtual void ResetToDefault()
        {
            NotImplemented("ResetToDefault");
        }

        public virtual void RestartRTServer()
        {
            NotImplemented("RestartRTServer");
        }

        public virtual bool ShouldConnectOnError
        {
            get { NotImplemented("ShouldConnectOnError"); return default(bool); }
            set { NotImplemented("ShouldConnectOnError"); }
        }

        public virtual bool SyncState
        {
            get { NotImplemented("SyncState"); return default(bool); }
            set { NotImplemented("SyncState"); }
        }

        public virtual Miroria.WirelessChEmulator.DriverFunction.DriverUtility Utility
        {
            get { return _utility; }
        }

        /// <summary>
        /// IndexerName exposes the indexer to COM and other languages as Channel; index bounds are
        /// whatever ChannelList's indexer enforces.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("Channel")]
        public virtual Miroria.WirelessChEmulator.ChannelObj this[int index]
        {
            get { return _channels[index]; }
        }

        /// <summary>
        /// The owner of this unit (the suite), or null for a unit on its own.
        /// </summary>
        internal virtual object UpPtr
        {
            get { return _upPtr; }
            // Stores the value without type checks, so any object or null is accepted.
            set { _upPtr = value; }
        }

        /// <summary>
        /// Backs UnitNum as a plain int, with no check against the suite's unit count.
        /// </summary>
        internal int _unitNum;

        /// <summary>
        /// Position of this unit in its suite.
        /// </summary>
        internal int UnitNum
        {
            get { return _unitNum; }
            set { _unitNum = value; }
        }

        /// <summary>
        /// This is a second LaunchAPIFrontPanel(string) beside LaunchAPIFrontPanel_2, and both
        /// throw here.
        /// </summary>
        public virtual void LaunchAPIFrontPanel(string title)
        {
            NotImplemented("LaunchAPIFrontPanel");
        }

        public virtual void LaunchAPIFrontPanelDebug(string pword, string title)
        {
            NotImplemented("LaunchAPIFrontPanelDebug");
        }

        /// <summary>
        /// Gives other objects a public route to raise OnCoupledParamChange on this instrument,
        /// since they cannot invoke the event directly.
        /// </summary>
        public virtual void Fire_OnCoupledParamChange(object sender, CoupledParamEventArgs args)
        {
            raise_OnCoupledParamChange(sender, args);
        }

        public virtual void Fire_OnAutosetProgressChange(object sender, AutosetProgressEventArgs args)
        {
            // Gives the same route for OnAutosetProgressChange.
            raise_OnAutosetProgressChange(sender, args);
        }
	}
}
