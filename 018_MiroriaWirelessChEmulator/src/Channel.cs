/*
 * Defines the managed objects that describe an emulator channel. ChannelInfo is a plain record of
 * per-channel values. DriverInterferer and DriverCorrelation hold parameter data for a channel.
 * ChannelObj represents one channel with its paths, delay bins and correlation coefficients.
 * ChannelList is an ordered collection of ChannelObj entries, walked with ArrayListEnumerator.
 * Most public members are virtual and throw FeatureAbsentException carrying their own name through
 * NotImplemented, so they supply values only in a derived class that overrides them. The members
 * that do work just read stored fields. Objects point upward through _upPtr: ChanIndex casts it to
 * Instrument and looks itself up there, so the owner must be set and the channel added before the
 * index is read.
 */
using System.Runtime.InteropServices;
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
		internal double					    iPower;	// emulation source input power to the channel (for calculation and translation module use only)								
		internal double					    opPower;				// measured power at channel output
        internal bool                       opCalculated;            // has the output been calculated for this channel
        internal double                     chRelPowComb;       // total channel relective power including all active paths
        internal double                     opOffset;           // channel offset -- a function of channel combining mode
        internal bool                       opTriggered;        // summation with nonzero channel has been triggered

		// Parameterized Constructor
		internal ChannelInfo(ChanInputSourceType input, ChanOutputSinkType output, int numpath, 
                            double ipwr, double opwr, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool opCalc, double rpcomb,
                            double opoff, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool opTrig)
		{
			// Each argument is copied into the matching field in parameter order. The two bool
			// parameters carry MarshalAs U1, so an unmanaged caller passes each as a single byte.
			imode		= input;
			omode		= output;
			numPaths	= numpath;
			iPower	= ipwr;
			opPower	= opwr;
            opCalculated = opCalc;
            chRelPowComb = rpcomb;
            opOffset = opoff;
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

		internal bool IsDirty;          				// state of the param in the db ... dirty/notdirty
		
		// Constructor
		internal DriverInterferer()
		{
		}

		/// <summary>
		/// Each stub member of this class calls this with its own name, so the exception says which
		/// member was reached; for example, reading Bandwidth throws FeatureAbsentException with
		/// "Bandwidth".
		/// </summary>
		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// get/set entire range checker object
		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public virtual DriverRangeChecker RangeChecker
		{
			// Plain storage with no null or range check: the getter returns exactly what was last
			// set, or null before any set.
			set { _rangeChecker = value; }
			get { return _rangeChecker; }
		}

        public virtual double Bandwidth
        {
            // Both accessors throw inside NotImplemented before returning, so default(double) is
            // never handed back; it is there only because the getter must end in a return.
            get { NotImplemented("Bandwidth"); return default(double); }
            set { NotImplemented("Bandwidth"); }
        }

        public virtual double CToIRatio
        {
            get { NotImplemented("CToIRatio"); return default(double); }
            set { NotImplemented("CToIRatio"); }
        }

        public virtual InterfererModeType Mode
        {
            get { NotImplemented("Mode"); return default(InterfererModeType); }
            set { NotImplemented("Mode"); }
        }

		/// <summary>
		/// Virtual, so a derived class can build the query string for parameter P. The base version
		/// throws, and the trailing return null is never reached.
		/// </summary>
		internal virtual string CreateRcvCmd(ParamElement P)
		{
			NotImplemented("CreateRcvCmd");
			return null;
		}

		internal virtual object ConvertCmdRcvd(ParamElement P, string str)
		{
			NotImplemented("ConvertCmdRcvd");
			return null;
		}

		/// <summary>
		/// Takes the same arguments as Update_CtoI_Range2. The only signature difference is that
		/// here enable_coupledParamMsg is marshalled as a one-byte U1 value, while the other uses
		/// the default four-byte bool marshalling for unmanaged callers.
		/// </summary>
		internal virtual void Update_CtoI_Range(double bwi, double rbw, double chPout,
			object upptr, int chnum, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool enable_coupledParamMsg)
		{
			NotImplemented("Update_CtoI_Range");
		}

		internal virtual void Update_CtoI_Range2(double bwi, double rbw, double chPout,
			object upptr, int chnum, bool enable_coupledParamMsg)
		{
			NotImplemented("Update_CtoI_Range2");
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
			// Stores and returns the checker with no validation, exactly as in DriverInterferer.
			set { _rangeChecker = value; }
			get { return _rangeChecker; }
		}

        /// <summary>
        /// Set-only: a caller can push a vector but cannot read it back through this property, and
        /// the base setter throws.
        /// </summary>
        public virtual double[] AWGNCorrVec
        {
            set { NotImplemented("AWGNCorrVec"); }
        }

        public virtual double[] CorrelationVec
        {
            set { NotImplemented("CorrelationVec"); }
        }

        public virtual bool IsAWGNCorrValid
        {
            get { NotImplemented("IsAWGNCorrValid"); return default(bool); }
        }

        public virtual bool IsCorrelationValid
        {
            get { NotImplemented("IsCorrelationValid"); return default(bool); }
        }

        public virtual CorrModeType RayleighCorrMode
        {
            get { NotImplemented("RayleighCorrMode"); return default(CorrModeType); }
            set { NotImplemented("RayleighCorrMode"); }
        }

        /// <summary>
        /// The non-virtual CorrelationParam wrapper calls this, so overriding this one method
        /// changes both ways of reading a parameter.
        /// </summary>
        public virtual double get_CorrelationParam(int index)
        {
            NotImplemented("get_CorrelationParam");
            return default(double);
        }

        // The form Visual Basic callers use.
        public double CorrelationParam(int index)
        {
            // Goes through virtual dispatch, so a derived class's get_CorrelationParam is what
            // actually runs.
            return get_CorrelationParam(index);
        }

        /// <summary>
        /// IndexerName makes this indexer appear as a property named AWGNCorrParam to COM clients
        /// and to languages without C# indexer syntax.
        /// </summary>
        [System.Runtime.CompilerServices.IndexerName("AWGNCorrParam")]
        public virtual double this[int index]
        {
            get { NotImplemented("AWGNCorrParam"); return default(double); }
            set { NotImplemented("AWGNCorrParam"); }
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
		internal bool _isConfigured;					// does the object reflect what is actually configured in the instrument
        /// <summary>
        /// Only the four-argument constructor sizes this, to 64 entries; the other constructors
        /// leave it null.
        /// </summary>
        internal ParamElement[] _bins;              // store the bins on this array
        /// <summary>
        /// Only the four-argument constructor sizes this, to 8 entries. The indexer at the end of
        /// the class reads from it, so the index must be 0 to 7 and the slot must already hold a
        /// ParamElement.
        /// </summary>
        internal ParamElement[] _ccoef;             // store the correlation coef. on this array

		[System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)]
		public bool IsDirty;			// state of the param in the db ... dirty/notdirty

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// various constructors
		internal ChannelObj(ChanInputSourceType inputSource, ChanOutputSinkType outputSink, 
                            int numPaths, object upPtr)
		{
			// Records source, sink and owner, then allocates the bin and coefficient arrays with
			// every slot null. _paths is not created here, so NumPaths and get_Path need it
			// assigned afterwards.
			_inputSource = inputSource;
			_outputSink = outputSink;
			_upPtr = upPtr;
			_bins = new ParamElement[64];
			_ccoef = new ParamElement[8];
		}

		internal ChanInputSourceType _inputSource;
		internal ChanOutputSinkType _outputSink;
		/// <summary>
		/// This constructor and the next two set no fields. Every reference field, _upPtr included,
		/// stays null, and _inputSource and _outputSink keep their enum defaults.
		/// </summary>
		internal ChannelObj(int numPaths, object upPtr) 
		{
		}
        internal ChannelObj(object upPtr)
        {
        }

        internal ChannelObj()
        {
        }

        public virtual void AutoSet()
        {
            NotImplemented("AutoSet");
        }

        /// <summary>
        /// Set-only array property. Single elements are read through BDDelayBin(i) instead, and
        /// both throw in this class.
        /// </summary>
        public virtual double[] BDDelayBins
        {
            set { NotImplemented("BDDelayBins"); }
        }

        public virtual double BDDelayBin(int i)
        {
            NotImplemented("BDDelayBin");
            return default(double);
        }

        public virtual double BDStateDuration
        {
            get { NotImplemented("BDStateDuration"); return default(double); }
            set { NotImplemented("BDStateDuration"); }
        }

        public virtual void BeginAutoSet()
        {
            NotImplemented("BeginAutoSet");
        }

        public virtual void CancelAutoSet()
        {
            NotImplemented("CancelAutoSet");
        }

        public virtual double CarrierFrequency
        {
            get { NotImplemented("CarrierFrequency"); return default(double); }
            set { NotImplemented("CarrierFrequency"); }
        }

        public virtual double ChanCrestFactor
        {
            get { NotImplemented("ChanCrestFactor"); return default(double); }
            set { NotImplemented("ChanCrestFactor"); }
        }

        public virtual double ChanDutyCycle
        {
            get { NotImplemented("ChanDutyCycle"); return default(double); }
            set { NotImplemented("ChanDutyCycle"); }
        }

        public virtual int ChanIndex
        {
            // Casts _upPtr to Instrument and searches that instrument's channel list. ChannelObj
            // does not override Equals, so the search matches by reference and returns the 0-based
            // position: for example 2 for the third channel added, or -1 if this object is not in
            // the list. A null _upPtr throws NullReferenceException, and any other owner type
            // throws InvalidCastException.
            get { return ((Instrument)_upPtr)._channels.List.IndexOf(this); }
        }

        public virtual double ChanInputLevel
        {
            get { NotImplemented("ChanInputLevel"); return default(double); }
            set { NotImplemented("ChanInputLevel"); }
        }

        public virtual double ChanOutputLevel
        {
            get { NotImplemented("ChanOutputLevel"); return default(double); }
            set { NotImplemented("ChanOutputLevel"); }
        }

        public virtual double ChanRelPowerCombine
        {
            get { NotImplemented("ChanRelPowerCombine"); return default(double); }
            set { NotImplemented("ChanRelPowerCombine"); }
        }

        public virtual void ClearOverloadStatus()
        {
            NotImplemented("ClearOverloadStatus");
        }

        public virtual void ConfigurePaths()
        {
            NotImplemented("ConfigurePaths");
        }

        public virtual object ConvertCmdRcvd(ParamElement P,string str)
        {
            NotImplemented("ConvertCmdRcvd");
            return default(object);
        }

        public virtual double[] CorrCoeff
        {
            get { NotImplemented("CorrCoeff"); return default(double[]); }
            set { NotImplemented("CorrCoeff"); }
        }

        /// <summary>
        /// Takes the channel index and a caller-supplied byte buffer to fill. The base version
        /// throws without touching buf.
        /// </summary>
        public virtual void CreateChannelConfCmd(int chanIndex, byte[] buf)
        {
            NotImplemented("CreateChannelConfCmd");
        }

        public virtual void CreateCmd(ParamElement P)
        {
            NotImplemented("CreateCmd");
        }

        public virtual string CreateRcvCmd(ParamElement P)
        {
            NotImplemented("CreateRcvCmd");
            return default(string);
        }

        public virtual double CurrMeasInputLevel
        {
            get { NotImplemented("CurrMeasInputLevel"); return default(double); }
        }

        public virtual double CurrMeasOutputLevel
        {
            get { NotImplemented("CurrMeasOutputLevel"); return default(double); }
        }

        public virtual void ExposeAllParams()
        {
            NotImplemented("ExposeAllParams");
        }

        public virtual void ExposeDirtyParams()
        {
            NotImplemented("ExposeDirtyParams");
        }

        public virtual void FillCmdQueue()
        {
            NotImplemented("FillCmdQueue");
        }

        public virtual double IFCenterFreq
        {
            get { NotImplemented("IFCenterFreq"); return default(double); }
            set { NotImplemented("IFCenterFreq"); }
        }

        /// <summary>
        /// Returns the value captured by the four-argument constructor; the other constructors
        /// leave the enum default. The property has no setter.
        /// </summary>
        public virtual ChanInputSourceType InputSource
        {
            get { return _inputSource; }
        }

        public virtual DriverInterferer Interferer
        {
            // Returns _interferer as stored. No constructor here creates one, so it stays null
            // until assembly code assigns it.
            get { return _interferer; }
        }

        public virtual bool IsByPassed
        {
            get { NotImplemented("IsByPassed"); return default(bool); }
            set { NotImplemented("IsByPassed"); }
        }

        public virtual bool IsConfigured
        {
            // A plain flag with no side effect: setting it sends nothing to the instrument, so
            // keeping it in step with the hardware is up to the caller.
            get { return _isConfigured; }
            set { _isConfigured = value; }
        }

        public virtual bool IsOverloaded
        {
            get { NotImplemented("IsOverloaded"); return default(bool); }
        }

        public virtual MeasurementModeType MeasMode
        {
            get { NotImplemented("MeasMode"); return default(MeasurementModeType); }
            set { NotImplemented("MeasMode"); }
        }

        public virtual int MeasNumAveragesExponent
        {
            get { NotImplemented("MeasNumAveragesExponent"); return default(int); }
            set { NotImplemented("MeasNumAveragesExponent"); }
        }

        public virtual int MeasOutputNumAvgsExponent
        {
            get { NotImplemented("MeasOutputNumAvgsExponent"); return default(int); }
            set { NotImplemented("MeasOutputNumAvgsExponent"); }
        }

        public virtual double MeasTrigThreshold
        {
            get { NotImplemented("MeasTrigThreshold"); return default(double); }
            set { NotImplemented("MeasTrigThreshold"); }
        }

        public virtual int NumActiveDelayBins
        {
            get { NotImplemented("NumActiveDelayBins"); return default(int); }
            set { NotImplemented("NumActiveDelayBins"); }
        }

        public virtual int NumLNPathsEnabled
        {
            get { NotImplemented("NumLNPathsEnabled"); return default(int); }
        }

        public virtual int NumPaths
        {
            // No constructor here creates _paths, so it must be assigned before this is read;
            // otherwise the read throws NullReferenceException.
            get { return _paths.Count; }
        }

        public virtual double OutputLevelOffset
        {
            get { NotImplemented("OutputLevelOffset"); return default(double); }
            set { NotImplemented("OutputLevelOffset"); }
        }

        public virtual OutputPowerMeasModeType OutputPowerMeasMode
        {
            get { NotImplemented("OutputPowerMeasMode"); return default(OutputPowerMeasModeType); }
            set { NotImplemented("OutputPowerMeasMode"); }
        }

        public virtual int OutputPowerMeasTimeout
        {
            get { NotImplemented("OutputPowerMeasTimeout"); return default(int); }
            set { NotImplemented("OutputPowerMeasTimeout"); }
        }

        public virtual ChanOutputSinkType OutputSink
        {
            get { return _outputSink; }
        }

        public virtual DriverRangeChecker RangeChecker
        {
            // Reads return the stored checker, but assignment always throws, so the checker can
            // only be replaced through the internal _channelrangechecker field.
            get { return _channelrangechecker; }
            set { NotImplemented("RangeChecker"); }
        }

        public virtual double ReceiverBandwidth
        {
            get { NotImplemented("ReceiverBandwidth"); return default(double); }
            set { NotImplemented("ReceiverBandwidth"); }
        }

        public virtual void ResetToDefault()
        {
            NotImplemented("ResetToDefault");
        }

        public virtual PathObj get_Path(int i)
        {
            // Goes through PathList's indexer, which uses 'as'. An entry that is not a PathObj
            // comes back as null, and an index outside 0 to Count-1 throws
            // ArgumentOutOfRangeException from ArrayList.
            return _paths[i];
        }

        // The form Visual Basic callers use.
        public PathObj Path(int i)
        {
            // Non-virtual wrapper that dispatches to the virtual get_Path, so overriding get_Path
            // also changes this form.
            return get_Path(i);
        }

		internal virtual object UpPtr
		{
			get { return _upPtr; }
			set { _upPtr = value; }
		}

		// The correlation coefficient of this channel at index.
		internal double this[int index]
		{
			// Unboxes CurrValue of the coefficient at index straight to double. The slot must be
			// non-null and CurrValue must hold a boxed double; a boxed int or float here throws
			// InvalidCastException.
			get { return (double)_ccoef[index].CurrValue; }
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
		/// <summary>
		/// Null after construction, and every collection member dereferences it, so the owner must
		/// assign an ArrayList before Add, Count or enumeration.
		/// </summary>
		internal ArrayList List;	// the underlying store for the list
		internal object _upPtr;		// unmanaged pointer this class wraps

		internal void NotImplemented(string s)
		{ throw new FeatureAbsentException(s); }

		// Do not call new ChannelList
		internal ChannelList() 
		{
		}

		/// <summary>
		/// Hands off to ArrayList.CopyTo, which throws if myArr has no room from index onward or
		/// cannot hold ChannelObj references.
		/// </summary>
		public virtual void CopyTo(Array myArr, int index)
		{
			List.CopyTo(myArr, index);
		}

		public virtual IEnumerator GetEnumerator()
		{
			// The enumerator reads this same ArrayList rather than a snapshot, so adding or
			// removing channels during a walk shifts what Current returns.
			return new ArrayListEnumerator(List);
		}

		/// <summary>
		/// VariantBool returns the result to COM callers as a VARIANT_BOOL.
		/// </summary>
		[return: MarshalAs(UnmanagedType.VariantBool)]
		public virtual bool get_IsSynchronized()
		{
			// No member of this class takes a lock, so this reports false.
			return false;
		}

		public virtual object SyncRoot
		{
			// Returns the list object itself as the lock target for callers who synchronize on
			// their own.
			get { return this; }
		}

		public virtual int get_Count()
		{
			return List.Count;
		}

		int ICollection.Count
		{
			// Forwards to get_Count, so ICollection callers and callers of the public method see
			// the same number.
			get { return get_Count(); }
		}

		bool ICollection.IsSynchronized
		{
			get { return get_IsSynchronized(); }
		}

		internal void Add(ChannelObj val)
		{
			// Appends by inserting at the current count; for example, with 3 channels the new one
			// lands at index 3.
			Insert(List.Count, val);
		}

		internal virtual void Clear()
		{
			List.Clear();
		}

		internal virtual void Insert(int index, ChannelObj val)
		{
			// ArrayList.Insert accepts indexes 0 to Count; any other index throws
			// ArgumentOutOfRangeException and leaves the list unchanged.
			List.Insert(index, val);
		}

		internal virtual void Remove(ChannelObj obj)
		{
			// Removes only the first matching entry, and an object that is not in the list is
			// ignored without an error.
			List.Remove(obj);
		}

		internal virtual void RemoveAt(int index)
		{
			List.RemoveAt(index);
		}

		internal virtual ChannelObj this[int index]
		{
			// 'as' yields null for an entry that is not a ChannelObj, and an out-of-range index
			// throws from ArrayList.
			get { return List[index] as ChannelObj; }
			set { List[index] = value; }
		}

		internal virtual object UpPtr
		{
			get { return _upPtr; }
			set { _upPtr = value; }
		}
	}
}
