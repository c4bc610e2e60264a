using System;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;



namespace	Miroria.WirelessChEmulator.Framework
{
	[ClassInterface(ClassInterfaceType.None)]
	[EditorBrowsableAttribute(EditorBrowsableState.Never)]
	public class RangeListContainer: _RangeListContainer
	{
	
		ArrayList _list;
		internal RangeListContainer()
		{
			_list = new ArrayList();
		}

		
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		[BrowsableAttribute(false)]
		public virtual void Add(object min, object max, double resMultiplier)
		{
			//adds a range to the list
			//min and max are the lower and upper bounds of this range's listValue respectively.
			double minAsDouble;
			double maxAsDouble;
			Type minType = null;
			Type resType = null;
			resType = null;

			// A null min throws NullReferenceException here, before anything is added to the list.
			minType = min.GetType();
			resType = resMultiplier.GetType();

			// Rounding is applied only when min is a boxed double. Any other type, such as a boxed
			// int, is stored unrounded through the two-argument Add.
			if(minType == resType)
			{
				// Only the type of min is checked, so max must also be a boxed double here, or the
				// unbox cast throws InvalidCastException.
				minAsDouble = (double)min;
				maxAsDouble = (double)max;
			
				if(minAsDouble > 0)
				{
					// Rounds to the nearest multiple of 1/resMultiplier, half away from zero. With
					// min 1.234 and resMultiplier 100 this gives Floor(123.9)/100 = 1.23; with min
					// -1.235 it gives Ceiling(-124)/100 = -1.24.
					minAsDouble = Math.Floor(minAsDouble*resMultiplier+0.5)/resMultiplier;
				}
				else
				{
					// Zero and negative values take this branch, so -0.004 with resMultiplier 100
					// becomes Ceiling(-0.9)/100, which is zero.
					minAsDouble = Math.Ceiling(minAsDouble*resMultiplier-0.5)/resMultiplier;
				}

				if(maxAsDouble > 0)
				{
					maxAsDouble = Math.Floor(maxAsDouble*resMultiplier+0.5)/resMultiplier;
				}
				else
				{
					maxAsDouble = Math.Ceiling(maxAsDouble*resMultiplier-0.5)/resMultiplier;
				}
            
				Add(minAsDouble, maxAsDouble);
			}
			else
			{
				Add(min, max);
			}
		}

		[BrowsableAttribute(false)]
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		public void Add(object min, object max)
		{
			//adds a range to the list
			//min and max are the lower and upper bounds of this range's listValue respectively.
			RangeContainer range = null;
			// Ranges are appended in call order with no sorting, merging or duplicate check, and
			// min is not checked against max.
			range = new RangeContainer(min, max);
			_list.Add(range);
		}
		[EditorBrowsableAttribute(EditorBrowsableState.Never)]
		[BrowsableAttribute(false)]
		public virtual void Add_2(object min, object max)
		{
			Add(min ,max);
		}
		/// <summary>
		/// Gets List of range values as ArrayList 
		/// </summary>		
		public virtual  System.Collections.ArrayList List
		{
			// This returns the live list, so callers that change it change the stored ranges.
			get {return _list;}
		}



	}//RangeListContainer
}//Miroria.WirelessChEmulator.Framework
