/*
 * Wraps the raw data of a real-time periodic report in typed objects that a client reads by index.
 * Path objects turn raw 16-bit power and integer delay readings into dB and seconds. Channel
 * objects hold lists of paths, and sample objects hold lists of channels with a state number and
 * time step. The report arguments hold the samples beside per-channel lists of overload flags,
 * measured powers and settings. Each list passed in is kept by reference and cast back out by the
 * getters, and the sample container struct gives 48 fixed path slots for marshalling.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using Miroria.WirelessChEmulator.Framework;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator.RealTime  {
	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsable(EditorBrowsableState.Never)]
public class SR5500PDPPathObj: PDPPathObj, _SR5500PDPPathObj
{
	// CONSTRUCTOR
	internal SR5500PDPPathObj(UInt16 pow, int del, UInt16 relPLoss) {
		
		// Power and relPLoss are amplitudes scaled against 32767, so pow 32767 gives 20·log10(1) =
		// 0 and a power of minus Module.dhf dB. The delay counts units of 1E-10 s, so del 25 gives
		// 2.5E-9 s.
		_delay = (double)del * 1E-10;
		// A zero power is raised to 1 because log10(0) would be negative infinity; raw 1 becomes
		// 20·log10(1/32767), about -90.3 dB, before Module.dhf is subtracted.
		if (pow==0)
			pow = 1;
		_power = 20.0 * Module.log10((double)pow/32767.0) - Module.dhf;
		_relPLoss = 20.0 * Module.log10((double)relPLoss/32767.0) - Module.dhf;
	}

	/// <summary>
	/// Same conversion without a relative path loss reading; only delay and power are set here.
	/// </summary>
	internal SR5500PDPPathObj(UInt16 pow, int del) {
		
		_delay = (double)del * 1E-10;
		if (pow==0)
			pow = 1;
		_power = 20.0 * Module.log10((double)pow/32767.0) - Module.dhf;
    }	
	
    // PROPERTIES
	/// <summary>
	///  Returns path RMS power value in dB
	/// </summary>
	public override double Power{
		get {
        return _power;
		}
    }

	/// <summary>
	///  Returns path relative delay in seconds
	/// </summary>
	public override double Delay{
		get {
		return _delay;
		}
    }

	/// <summary>
	///  Returns path relative pathloss (path loss w.r.t to strongest path) in dB
	/// </summary>
	public override double RelPathLoss{
		get {
		return _relPLoss;
		}
    }
}

	/// <summary>
	/// The indexer returns path i from the list given at construction, so an index outside the list
	/// throws ArgumentOutOfRangeException and an element that is not a PDPPathObj comes back null.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsable(EditorBrowsableState.Never)]
public class SR5500PDPChannelObj: PDPChannelObj, _SR5500PDPChannelObj
{
	// CONSTRUCTOR
	internal SR5500PDPChannelObj(ArrayList paths) {
		
		_paths = paths;
	}
		
    // Default Property
	/// <summary>
	///  Method for accessing channel property indexed by path number
	/// </summary>
	[System.Runtime.CompilerServices.IndexerName("Path")]
    public override PDPPathObj this[int i] {
        get {
		return _paths[i] as PDPPathObj;
		}
    }
}

	/// <summary>
	/// One sample of every channel, with the state it was taken in and the time since the previous
	/// sample; the indexer behaves like the path indexer above.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsable(EditorBrowsableState.Never)]
public class SR5500PDPSampleObj: PDPSampleObj, _SR5500PDPSampleObj
{
	// CONSTRUCTOR
		internal SR5500PDPSampleObj(ArrayList channels, int stateNum, double time) {
		
		_channels = channels;
		_stateNumber = stateNum;
		_timeDelta = time;
	}
		
    // Default Property
	/// <summary>
	///  Method for accessing the channel level properties indexed by channel number
	/// </summary>
	[System.Runtime.CompilerServices.IndexerName("Channel")]
    public override PDPChannelObj this[int i] 
    {
		get {
		return _channels[i] as PDPChannelObj;
		}
	}
   
	/// <summary>
	///  Returns state used for channel sample
	/// </summary>
	public override int StateNum{
        get{
		return _stateNumber;
        }
    }

	/// <summary>
	///  Returns time elapsed since last sample, if applicable.
	/// </summary>
	public override double TimeDelta{
        get{
		return _timeDelta;
        }
    }
}

		// PERIODIC REPORTING RELATED

	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsable(EditorBrowsableState.Never)]
public class SR5500PeriodicReportingArgs: PeriodicReportingArgs, _SR5500PeriodicReportingArgs
{
		/// <summary>
		/// Full form: besides the samples and measurements it records the DEE state and loop number
		/// and five lists of settings in force, each read back by element index through its getter.
		/// </summary>
		public SR5500PeriodicReportingArgs(ArrayList samples, ArrayList overload, ArrayList inputPower, ArrayList outputPower, int numSamp, UInt16 pktHeader, int deeStateNum, int deeLoopNum, ArrayList setOutputPower, ArrayList setInputPower, ArrayList setIntMode, ArrayList setIntBW, ArrayList setCToIRatio) {
			_samples = samples;
			_isOverLoaded = overload;
			_chanInputPower = inputPower;
			_chanOutputPower = outputPower;
			_numSamples = numSamp;
			PacketHeader = pktHeader;
			_deeStateNum = deeStateNum;
			_deeLoopNum = deeLoopNum;
			_setOutputPower = setOutputPower;
			_setInputPower = setInputPower;
			_setIntMode = setIntMode;
			_setIntBW = setIntBW;
			_setCToIRatio = setCToIRatio;
		}

		/// <summary>
		/// Short form: fills only the samples, overload flags and measured input and output powers.
		/// </summary>
		public SR5500PeriodicReportingArgs(ArrayList samples, ArrayList overload, ArrayList inputPower, ArrayList outputPower, int numSamp) {
			_samples = samples;
			_isOverLoaded = overload;
			_chanInputPower = inputPower;
			_chanOutputPower = outputPower;
			_numSamples = numSamp;
		}

    // Default Property
	[System.Runtime.CompilerServices.SpecialName]
	public override PDPSampleObj get_Sample(int i) {
		return _samples[i] as PDPSampleObj;
    }

	[System.Runtime.CompilerServices.SpecialName]
	[return: MarshalAs(UnmanagedType.VariantBool)]
	public override bool get_IsOverLoaded(int i) {
		// The element must be a boxed bool, or the unboxing cast throws InvalidCastException;
		// likewise the double getters need boxed doubles, so a stored int also throws.
		return (bool)_isOverLoaded[i];
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override double get_ChanInputPower(int i) {
		return (double)_chanInputPower[i];
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override double get_ChanOutputPower(int i) {
		return (double)_chanOutputPower[i];
	}
	
	/// <summary>
	///  Property for obtaining the number of samples available in the report.
	/// </summary>
	public override int NumSamples{
        get {
        int N;
		
		// The count comes from the sample list itself, not from the numSamp value given to the
		// constructor.
		N = _samples.Count;
		return N;
        }
	}

	public override int DeeStateNum{
		get {
		return _deeStateNum;
		}
	}

	public override int DeeLoopNum{
		get {
		return _deeLoopNum;
		}
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override double get_SetOutputPower(int i) {
		return (double)_setOutputPower[i];
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override double get_SetInputPower(int i) {
		return (double)_setInputPower[i];
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override InterfererModeType get_SetIntMode(int i) {

		// Unboxing straight to the enum works for a stored InterfererModeType or a boxed value of
		// its underlying type.
		return (InterfererModeType) (_setIntMode[i]);
	}

	[System.Runtime.CompilerServices.SpecialName]
	public override double get_SetIntBW(int i) {
		return (double)_setIntBW[i];
	}

	/// <summary>
	/// The indexer name makes this appear to COM and other languages as SetCToIRatio rather than
	/// Item.
	/// </summary>
	[System.Runtime.CompilerServices.IndexerName("SetCToIRatio")]
	public override double this[int i] {
		get {
		return (double)_setCToIRatio[i];
		}
	}
}

		/// <summary>
		/// Each array is marshalled inline as exactly 48 elements, the size the constructor
		/// allocates.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never)]
public struct SR5500SampleContainer
		{
			public int SampleNum;
			public short TimeElapsed;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]
			public int[] Delays;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]
			public UInt16[] Powers;
			[MarshalAs(UnmanagedType.ByValArray, SizeConst = 48)]
			public UInt16[] RelPathLosses;

			/// <summary>
			/// Runs only for new SR5500SampleContainer(); default values and array elements skip it
			/// and leave the three arrays null.
			/// </summary>
			public SR5500SampleContainer() {
			UInt16[] rpl, p;
			int[] del;

				del = new int[48];
				Delays = del; 
				p = new UInt16[48];
				Powers = p; 
				rpl = new UInt16[48];
				RelPathLosses = rpl;
		}
	}

		[ClassInterface(ClassInterfaceType.None)]
		[EditorBrowsable(EditorBrowsableState.Never)]
public partial class SR5500DriverRealTime: DriverRealTime, _SR5500DriverRealTime
{
			internal object _upPtr;

			internal Queue _reportingQueue;

			internal double ch1LastMeasInput, ch2LastMeasInput;
			internal int packetTimeout;
			internal bool hasGUIRespondedOnce;


		#region Private implementers
		//////////////////////////////////////////////////////////////////////////////////
		// INTERNAL FUNCTIONS
		//////////////////////////////////////////////////////////////////////////////////
	
		internal override object ConvertCmdRcvd(ParamElement P, string str)
		{
			return null;
		}
		#endregion

		#region Public interface members
		/// <summary>
		/// Hands out the queue object itself, so every holder sees the same contents.
		/// </summary>
		public override Queue ReportingQueue
		{
			get
			{
				return _reportingQueue;
			}
		}
		#endregion
	}
}
