using System;
using System.Collections.Specialized;
using System.Collections;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator
{	
	/// <summary>
	/// Acts as a structure to hold channel information used in the 
	/// channel structure. This struct, rather than the ChannelObj class is 
	/// used in the realtime class
	/// </summary>
	/// 
	internal class ChannelInfo
	{
		internal ChanInputSourceType		imode;					// see Framework.h
		internal ChanOutputSinkType		    omode;					// see Framework.h
		internal int					    numPaths;				// number of paths in channel
		/// <summary>
		/// This input power is used only for calculation and translation, not measured, unlike
		/// opPower.
		/// </summary>
		internal double					    iPower;	// emulation source input power to the channel (for calculation and translation module use only)								
		internal double					    opPower;				// measured power at channel output
        /// <summary>
        /// This flag, together with opTriggered, records how far output calculation has got for
        /// this channel.
        /// </summary>
        internal bool                       opCalculated;            // has the output been calculated for this channel
        internal double                     chRelPowComb;       // total channel relective power including all active paths
        /// <summary>
        /// This offset depends on the channel combining mode, so it must be recomputed when that
        /// mode changes.
        /// </summary>
        internal double                     opOffset;           // channel offset -- a function of channel combining mode
        internal bool                       opTriggered;        // summation with nonzero channel has been triggered

		// Parameterized Constructor
		internal ChannelInfo(ChanInputSourceType input, ChanOutputSinkType output, int numpath, 
                            double ipwr, double opwr, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool opCalc, double rpcomb,
                            double opoff, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool opTrig)
		{
			imode		= input;
			omode		= output;
			numPaths	= numpath;
			iPower	= ipwr;
			opPower	= opwr;
            opCalculated = opCalc;
            chRelPowComb = rpcomb;
            opOffset = opoff;
            // The bool parameters are marshalled as one-byte values (U1) so they match a native
            // bool.
            opTriggered = opTrig;
		}
	}

	// Describes the interface IDriverInterferer
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverInterferer : _DriverInterferer
	{
		internal object _upPtr;						// unmanaged pointer this class wraps
		internal HybridDictionary paramDB;			// the hybrid dictionary of name-value pairs modified 
		internal ParamElement tmpParam;				// to store the driver parm retrieved from the db 
		internal DriverRangeChecker _rangeChecker;	// the parm range checker

		/// <summary>
		/// This is set when the parameter database holds changes not yet applied.
		/// </summary>
		internal bool IsDirty;          				// state of the param in the db ... dirty/notdirty
		
		// Constructor
		internal DriverInterferer()
		{
		}

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// get/set entire range checker object
		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public virtual DriverRangeChecker RangeChecker
		{
			set { _rangeChecker = value; }
			get { return _rangeChecker; }
		}
	}

	// Describes the interface IDriverCorrelation

	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class DriverCorrelation : _DriverCorrelation
	{
		internal object _upPtr;						// unmanaged pointer this class wraps
		internal ParamElement tmpParam;				// to store the driver parm retrieved from the db 
		internal HybridDictionary paramDB;			// the hybrid dictionary of name-value pairs modified 

		internal bool IsDirty;						// state of the param in the db ... dirty/notdirty
		/// <summary>
		/// Correlation parameters are kept in this flat array, beside the paramDB dictionary.
		/// </summary>
		internal double[] _CorrParam;			// Array to store correlation Driver Params
		internal DriverRangeChecker _rangeChecker; // the parm range checker

		// Constructor
		internal DriverCorrelation()
		{
		}

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// get/set entire range checker object
		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public virtual DriverRangeChecker RangeChecker
		{
			set { _rangeChecker = value; }
			get { return _rangeChecker; }
		}
	}

	/// <summary>
	/// Summary description for DriverChannel.
	/// </summary>
	// Describes the interface IDriverChannel
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ChannelObj : _ChannelObj
	{
        internal HybridDictionary paramDB;			// the hybrid dictionary of name-value pairs modified 
        internal PathList _paths;						// list of paths in this channel
        internal ParamElement tmpParam;				// to store the driver parm retrieved from the db 
        internal object _upPtr;						// unmanaged pointer this class wraps
	    internal DriverRangeChecker _channelrangechecker;// the range checker
        internal DriverInterferer _interferer;		// the driver interferer object
		/// <summary>
		/// When this is false, the object's state may differ from what is configured in the
		/// instrument.
		/// </summary>
		internal bool _isConfigured;					// does the object reflect what is actually configured in the instrument
        internal ParamElement[] _bins;              // store the bins on this array
        internal ParamElement[] _ccoef;             // store the correlation coef. on this array

		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool IsDirty;			// state of the param in the db ... dirty/notdirty

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// various constructors
		internal ChannelObj(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, 
                            int numPaths, object upPtr)
		{
		}
		internal ChannelObj(int numPaths, object upPtr) 
		{
		}
        internal ChannelObj(object upPtr)
        {
        }

        internal ChannelObj()
        {
        }
 	}

	/// <summary>
	/// Summary description for DriverChannelList.
	/// </summary>
	// Constructed by call to IDriverEmulation other methods in Emulation class
	[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
	public class ChannelList : System.Collections.ICollection, _ChannelList
	{
		internal ArrayList List;	// the underlying store for the list
		internal object _upPtr;		// unmanaged pointer this class wraps

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Do not call new ChannelList
		internal ChannelList() 
		{
		}
	}
}
