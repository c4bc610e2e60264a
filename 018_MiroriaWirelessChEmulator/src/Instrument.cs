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
using Miroria.WirelessChEmulator.Processing;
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
        internal ChannelList           _channels;   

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

        internal bool                _isConfigured;
        internal bool                wasParamDownloadEnabled;
        internal bool                wasParamDownloadEnabledBeforeAutoset;
        
        internal bool         _ConnectionSuccessful = false;       // used to represent whether the connection is sucessful or not
        internal object       _upPtr  = null;                      // user's pointer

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
            // Always throws, so a call to this never returns normally; callers can put it on any
            // branch that this model does not support.
            throw new FeatureAbsentException(s);
        }
        
        /// <summary>
        /// Indicates if the external frequency range is available.
        /// </summary>
        /// <returns>bool</returns>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual bool IsExtFreqRangeAvailable_2 
        {
            // VariantBool marshals the result as a COM VARIANT_BOOL (-1 or 0) rather than a 4-byte
            // Win32 BOOL, as scripting clients expect.
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                // Forwards to IsExtFreqRangeAvailable unchanged; the two properties always agree.
                bool ret = IsExtFreqRangeAvailable;
                return ret;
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
                // Returns the stored reference itself, so callers share one object with the driver
                // rather than a snapshot.
                DriverAsyncCmdInfo ret = this._asyncCmdInfo;
                return ret;
            }
        }

        #endregion Public Properties

        #region OnCoupledParamChange Event
        public virtual event Miroria.WirelessChEmulator.CoupledParamChangeHandler OnCoupledParamChange;
        protected virtual void raise_OnCoupledParamChange(Object i1, CoupledParamEventArgs i2)
        {
            // An event with no subscribers is null; invoking it without this check would throw
            // NullReferenceException. Handlers run synchronously on the raising thread.
            if (OnCoupledParamChange != null) OnCoupledParamChange(i1, i2);
        }
        #endregion OnCoupledParamChange Event

        #region OnAutosetProgressChange Event
        public virtual event Miroria.WirelessChEmulator.AutosetProgressChangeHandler OnAutosetProgressChange;
        protected virtual void raise_OnAutosetProgressChange(Object i1, AutosetProgressEventArgs i2)
        {
            if (OnAutosetProgressChange != null) OnAutosetProgressChange(i1, i2);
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

        protected virtual void raise_OnRecoverRTServer(Object i1, System.EventArgs i2)
        {
            // Same null guard as the other raise methods; a missing handler is silently skipped.
            if (OnRecoverRTServer != null) OnRecoverRTServer(i1, i2);
        }

        #endregion Specialized Event(s)
        #endregion OnRecoverRTServer Event

        #region Provide a "foundation" for all OnCoupledParamChange 
        internal bool shouldCancelAsyncCommand;
        internal bool isAsyncCmdInProgress;
        internal int asyncCmdTimeoutCtr;
        /// <summary>
        /// Keeping the Timer in a field keeps it reachable; an unreferenced System.Threading.Timer
        /// can be garbage collected and stop firing.
        /// </summary>
        internal TimerCallback asyncCmdTimerCallback;
        internal Timer asyncCmdTimer;
        internal DriverAsyncCmdInfo _asyncCmdInfo;
        #endregion Provide a "foundation" for all OnCoupledParamChange Events
        #endregion Events
    }
}
