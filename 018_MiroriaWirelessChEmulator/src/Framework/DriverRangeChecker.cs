/*
 * Keeps a table of allowed numeric ranges for each driver parameter type and checks values against
 * it. InitRanges fills _ranges, mapping each RangeCheckType to a RangeListContainer of one or more
 * (min, max) pairs; both constructors call it, so the table exists before any check. RangeCheck
 * never tests the on/off flag. It calls RangeCheckFunction, which the constructors and the IsOn
 * setter point at either DoRangeCheck or DoNothing. DoRangeCheck accepts a value inside any pair
 * of its type and otherwise throws PropOutOfRangeException carrying those pairs; the indexer lets
 * callers read them.
 */
using Miroria;
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;
using System.Collections.Specialized;

namespace Miroria.WirelessChEmulator.Framework
{
	/// <summary>
	/// This class holds the allowed value ranges of the driver parameters.
	/// </summary>
	[
	 ClassInterface(ClassInterfaceType.None), 
         EditorBrowsable(EditorBrowsableState.Never) 
	]
	public partial class DriverRangeChecker :	_DriverRangeChecker
	{
		/// <summary>
		/// This signature is shared by DoRangeCheck and DoNothing, so switching checking on or off
		/// only means swapping the delegate.
		/// </summary>
		internal delegate void RangeCheckDelegate(RangeCheckType type,object obj);

		/// <summary>
		/// The owner object passed to the constructor, stored as given.
		/// </summary>
		internal     object UpPtr;
		/// <summary>
		/// Mirrors the current mode for the IsOn getter. The behaviour itself lives in
		/// RangeCheckFunction, so the two must always be changed together.
		/// </summary>
		internal 		bool _isOn;

		internal   RangeCheckDelegate RangeCheckFunction;		
		internal  RangeCheckType _type;
		internal  RangeCheckType[] _keys;
		/// <summary>
		/// Keyed by RangeCheckType, with a RangeListContainer as each value. A type with no entry
		/// is not range-checked at all.
		/// </summary>
		internal  HybridDictionary _ranges;
		/// <summary>
		/// The parameter database handed in at construction, stored as given.
		/// </summary>
		internal  HybridDictionary rootParamDB;


		/// <summary>
		/// This is the target of RangeCheckFunction while checking is off. Every value is accepted,
		/// including ones outside their ranges.
		/// </summary>
		internal void DoNothing(RangeCheckType type,object obj) {}


		internal void  InitRanges()
		{
			object dummy = null;
			RangeListContainer rangeArrayContainer = null;

			// Dummy only supplies a RangeCheckType value whose runtime type can be read below.
			_type = RangeCheckType.Dummy;

			dummy = _type; // so as not to get cast warning.
			// Enum.GetValues returns an array whose runtime type is RangeCheckType[], so the
			// as-cast yields every member of the enum rather than null.
			_keys = Enum.GetValues(dummy.GetType()) as RangeCheckType[];

			// A fresh dictionary is made on each call, so running InitRanges again rebuilds the
			// table and drops any changes made through RangeArray.
			_ranges = new HybridDictionary();
			// Each type gets its own container. Reusing one would make later Add calls widen the
			// ranges of earlier types too.
			rangeArrayContainer = new RangeListContainer();

    		// Bounds may be Int32 or double; DoRangeCheck converts both to double, so the numeric
    		// type only matters to code that reads the pairs. Here path index 47 passes and 48
    		// throws.
    		rangeArrayContainer.Add((Int32)0, (Int32)47);
    		// HybridDictionary.Add throws ArgumentException for a key already present, so each
    		// type may be added only once per InitRanges run.
    		_ranges.Add(RangeCheckType.SR5500_PathIndex, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)0.002000);
    		_ranges.Add(RangeCheckType.SR5500_PathDelay, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.001000, (double)32.767000);
    		_ranges.Add(RangeCheckType.SR5500_PathDelayOscFreq, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		// Both pairs are 0..0, so DoRangeCheck accepts only a value equal to 0: 0.0 passes and
    		// 0.001 throws.
    		rangeArrayContainer.Add((double)0.000000, (double)0.000000);
    		rangeArrayContainer.Add((double)0.000000, (double)0.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathDelayOscAmpl, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-2000.000000, (double)2000.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathFreqShift, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)360.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathPhaseShift, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)360.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathPhaseOffset, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-180.000000, (double)180.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathPhaseVar, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-180.000000, (double)180.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathPhaseStep, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)32.00000);
    		_ranges.Add(RangeCheckType.SR5500_PathLoss, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		// The two pairs leave a gap around zero. 0.05 fits neither and throws, -5 fits the
    		// second pair and passes, and 2000 fits the first.
    		rangeArrayContainer.Add((double)0.100000, (double)2000.000000);
    		rangeArrayContainer.Add((double)-2000.000000, (double)-0.100000);
    		_ranges.Add(RangeCheckType.SR5500_PathFadDoppFreq, rangeArrayContainer);
		
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-5400.000000, (double)5400.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathFadDoppVelocity, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)360.000000);
    		_ranges.Add(RangeCheckType.SR5500_Path_LOSAOA, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-2000.000000, (double)2000.000000);
    		_ranges.Add(RangeCheckType.SR5500_Path_LOSFS, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)20.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathLNRate, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)12.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathLNStd, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-30.000000, (double)30.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathRicianK, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)1.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathCorrCoeff, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.001000, (double)2880.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathBDStateDuration, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)2880.000000);
    		_ranges.Add(RangeCheckType.SR5500_PathBDStartOffset, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)0, (Int32)16777215);
    		_ranges.Add(RangeCheckType.SR5500_PathBDIntDep, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)0, (Int32)16777215);
    		_ranges.Add(RangeCheckType.SR5500_PathBDExtDep, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)2, (Int32)64);
    		_ranges.Add(RangeCheckType.SR5500_PathNumActiveDelayBins, rangeArrayContainer);

    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)0, (Int32)11);
    		// Channel index 0..11 allows twelve channels; 12 throws.
    		_ranges.Add(RangeCheckType.SR5500_ChanIndex, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)400000000.000000, (double)2700000000.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanFc, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		// Bounds are inclusive, so -32 and 5 pass while 5.01 throws.
    		rangeArrayContainer.Add((double)-32.000000, (double)5.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanInputLvl, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-110.000000, (double)-30.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanOutputLvl, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)1.000000, (double)100.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanDutyCycle, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)3.000000, (double)35.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanCrestFactor, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)2, (Int32)64);
    		_ranges.Add(RangeCheckType.SR5500_ChanNumActiveDelayBins, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.001000, (double)60.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanBDStateDuration, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)0.002000);
    		_ranges.Add(RangeCheckType.SR5500_ChanDelayBin, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)100000.000000, (double)26000000.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanReceiverBW, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)1, (Int32)31);
    		_ranges.Add(RangeCheckType.SR5500_ChanMeasNumAvgExponent, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-50.000000, (double)0.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanMeasTrigThreshold, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)24.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanLNPowOffset, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-1.000000, (double)1.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanCorrCoef, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-10.000000, (double)10.000000);
    		_ranges.Add(RangeCheckType.SR5500_OutputLvlOffset, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		// Bounds are whole numbers but the comparison is on doubles, so a fractional value
    		// such as 20.5 passes.
    		rangeArrayContainer.Add((Int32)16, (Int32)31);
    		_ranges.Add(RangeCheckType.SR5500_ChanMeasOutputNumAvgsExponent, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)8500000.000000, (double)28500000.000000);
    		_ranges.Add(RangeCheckType.SR5500_ChanIFCenterFreq, rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((double)-30.000000, (double)30.000000);
		_ranges.Add(RangeCheckType.SR5500_ChanRelPowerCombine,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((double)-110.000000, (double)-30.000000);
		_ranges.Add(RangeCheckType.SR5500_OutputLvlPlusOffset,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((Int32)5,(Int32)10800);
		_ranges.Add(RangeCheckType.SR5500_ChanOutputPowerMeasTimeout,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((Int32)1,(Int32)100000);
		_ranges.Add(RangeCheckType.SR5500_AsyncCmdTimeInterval,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((Int32)1,(Int32)100000);
		_ranges.Add(RangeCheckType.SR5500_AsyncCmdTimeout,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((Int32)1,(Int32)16777000);
		_ranges.Add(RangeCheckType.SR5500_CurrDEEStateDuration,rangeArrayContainer);
		
		rangeArrayContainer = new RangeListContainer();
		rangeArrayContainer.Add((Int32)0, (Int32)7);
		_ranges.Add(RangeCheckType.SR5500_UnitNum,rangeArrayContainer);

    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)0, (Int32)11);
    		// TAS4500 entries share this table with the SR5500 ones. Their distinct enum keys keep
    		// them apart, and insertion order does not affect lookup.
    		_ranges.Add(RangeCheckType.TAS4500_PathIndex, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)0.000125);
    		_ranges.Add(RangeCheckType.TAS4500_PathDelay, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)30.000000);
    		_ranges.Add(RangeCheckType.TAS4500_PathLoss, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)1000.000000);
    		_ranges.Add(RangeCheckType.TAS4500_PathFadDoppFreq, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)5400.000000);
    		_ranges.Add(RangeCheckType.TAS4500_PathFadDoppVelocity, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)360.000000);
    		_ranges.Add(RangeCheckType.TAS4500_Path_LOSAOA, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-30.000000, (double)30.000000);
    		_ranges.Add(RangeCheckType.TAS4500_PathRicianK, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)0, (Int32)1);
    		// 0 and 1 pass, but so does any value between them, such as 0.5, because the check is
    		// a range and not a set.
    		_ranges.Add(RangeCheckType.TAS4500_ChanNumber, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)400000000.000000, (double)2500000000.000000);
    		_ranges.Add(RangeCheckType.TAS4500_ChanFc, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-30.000000, (double)5.000000);
    		_ranges.Add(RangeCheckType.TAS4500_ChanInputLvl, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-90.000000, (double)5.000000);
    		_ranges.Add(RangeCheckType.TAS4500_ChanOutputLvl, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0, (double)80);
    		_ranges.Add(RangeCheckType.TAS4500_ChanOutputAtten, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.050000, (double)100.000000);
    		_ranges.Add(RangeCheckType.SR5500_RTBaseSamplingPeriod, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((Int32)1, (Int32)20);
    		_ranges.Add(RangeCheckType.SR5500_RTNumSamplesPerPacket, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		// Single-point pairs turn the range into a list of allowed values. Exactly 26000000,
    		// 13000000 or 6500000 passes; anything else, such as 20000000, throws, because the
    		// comparison on doubles is exact.
    		rangeArrayContainer.Add((double)26000000.000000, (double)26000000.000000);
    		rangeArrayContainer.Add((double)13000000.000000, (double)13000000.000000);
    		rangeArrayContainer.Add((double)6500000.000000, (double)6500000.000000);
    		_ranges.Add(RangeCheckType.SR5500_IntBandwidth, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)-30.000000, (double)32.000000);
    		_ranges.Add(RangeCheckType.SR5500_IntCToI, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)1.000000);
    		_ranges.Add(RangeCheckType.SR5500_CorrelationParam, rangeArrayContainer);
		
    		rangeArrayContainer = new RangeListContainer();
    		rangeArrayContainer.Add((double)0.000000, (double)1.000000);
    		_ranges.Add(RangeCheckType.SR5500_AWGNCorrParam, rangeArrayContainer);
		
	}//end InitRanges

		/// <summary>
		/// isOn selects the delegate before InitRanges runs. MarshalAs VariantBool makes the flag a
		/// VARIANT_BOOL for COM callers.
		/// </summary>
		internal DriverRangeChecker(
				[In,MarshalAs(UnmanagedType.VariantBool)] bool isOn,
				object up
				,HybridDictionary paramDB
				)
		{
			bool persistanceValue= true;
			rootParamDB=paramDB;
			UpPtr=up;
			// Comparing with true is the same as testing isOn directly.
			if(isOn == persistanceValue){
				RangeCheckFunction =
				new RangeCheckDelegate(DoRangeCheck);
			}
			else {
				RangeCheckFunction = 
				new RangeCheckDelegate(DoNothing);
			}
			// Both constructors run InitRanges, so _ranges is never null once an object exists;
			// DoRangeCheck indexes it without a null test.
			InitRanges();
			_isOn= isOn;
		}//end CTOR

		/// <summary>
		/// This constructor always starts with checking on.
		/// </summary>
		internal DriverRangeChecker(
				object up
				,HybridDictionary paramDB
			)
		{
			
			UpPtr = up;
			rootParamDB= paramDB;
			_isOn= true;
			RangeCheckFunction =
				new RangeCheckDelegate(DoRangeCheck);
			InitRanges();
		}//end CTOR

		/// <summary>
		/// Returns the live dictionary, not a copy, so additions or removals through it change what
		/// DoRangeCheck accepts.
		/// </summary>
		internal HybridDictionary RangeArray
		{
			get{ return _ranges;}
	   
		}
		
		/// <summary>
		/// A change takes effect on the next RangeCheck call, because the setter swaps
		/// RangeCheckFunction; the getter only reports _isOn.
		/// </summary>
		public virtual bool IsOn 
		{
			[return : MarshalAs(UnmanagedType.VariantBool)]
			get{ return _isOn; }
			
     
			[param : MarshalAs(UnmanagedType.VariantBool)]
			set
			{
					bool persistcheck = true;
					
					if(value == persistcheck){
						RangeCheckFunction =
						new RangeCheckDelegate(DoRangeCheck);
					}
					else {
						RangeCheckFunction = 
						new RangeCheckDelegate(DoNothing);
					}
					_isOn = value;
			}
		}

		/// <summary>
		/// Checks obj against the ranges of type, when checking is on.
		/// </summary>
		public virtual void RangeCheck(RangeCheckType type, object obj)
		{
			// This throws PropOutOfRangeException only while the delegate is DoRangeCheck.
			RangeCheckFunction(type, obj);
		}

		/// <summary>
		/// The (low, high) pairs of type, as RangeContainer objects; null when none is recorded.
		/// </summary>
		[System.Runtime.CompilerServices.IndexerName("Range")]
		public virtual System.Collections.ArrayList this[RangeCheckType type]
		{
			get
			{
				// HybridDictionary returns null for a missing key, and the as-cast gives null for
				// anything that is not a RangeListContainer, so both cases read as no ranges.
				RangeListContainer r = _ranges[type] as RangeListContainer;
				return r == null ? null : r.List;
			}
		}

		/// <summary>
		/// A number passes when it lies in one of the ranges of its type (bounds included); a type
		/// with no ranges lets every value pass.
		/// </summary>
		internal void DoRangeCheck(RangeCheckType type, object obj)
		{
			RangeListContainer r = _ranges[type] as RangeListContainer;
			// Null, bool and string values, and types whose list is empty, are accepted without
			// any comparison.
			if (r == null || r.List.Count == 0 || obj == null || obj is bool || obj is string) return;
			double v = Convert.ToDouble(obj);
			foreach (RangeContainer rc in r.List)
				if (v >= Convert.ToDouble(rc.MinVal) && v <= Convert.ToDouble(rc.MaxVal)) return;
			// ParamName becomes the type name, ActualValue the original object, and Message the
			// text Module.CreateValueMessage builds from the pairs and the value's string form.
			// The exception also keeps r.List as RangeArray.
			throw new PropOutOfRangeException(type.ToString(), obj, Convert.ToString(obj), r);
		}
}

}
