using System;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator
{
	// The suite correlation matrix: the coefficients between the branches (channels) of the synced
	// units, packed by column from the upper triangle (element j(j-1)/2 + i is branches i and j).
	public partial class SR5500DriverSuiteCorrelation
	{
		/// <summary>The number of branches whose pairs make n elements.</summary>
		internal static int Branches(int n)
		{
			int m = 1;
			while (m * (m - 1) / 2 < n) m++;
			return m;
		}

		/// <summary>
		/// Checks the coefficients column by column: each must lie in the range that the ones
		/// before it leave (solve_rv; the first of each column may take 0..1). The first one
		/// outside gives ArrayElemOutOfRangeException with its range; else the last element's
		/// range is returned.
		/// </summary>
		public override RangeContainer CorrRange(double[] corrMatrix)
		{
			int branches = Branches(corrMatrix.Length);
			for (int j = 1; j < branches; j++)
				for (int i = 0; i < j; i++)
				{
					double c = corrMatrix[j * (j - 1) / 2 + i];
					p[i, j] = _compVsEnvMode == SuiteCorrelMode.Envelope ? Math.Sqrt(c) : c;
				}
			RangeContainer last = null;
			for (int j = 1; j < branches; j++)
				for (int i = 0; i < j; i++)
				{
					int idx = j * (j - 1) / 2 + i;
					double lo = 0.0, hi = 1.0;
					if (i > 0)
					{
						double entered = p[i, j];
						solve_rv(i, j);
						p[i, j] = entered;
						lo = Math.Round(Math.Min(pij1, pij2), 3);
						hi = Math.Round(Math.Max(pij1, pij2), 3);
					}
					if (corrMatrix[idx] < lo || corrMatrix[idx] > hi)
					{
						RangeListContainer range = new RangeListContainer();
						range.Add(lo, hi);
						throw new ArrayElemOutOfRangeException("Correlation matrix element " + idx + " is out of the range the elements before it allow", idx, range);
					}
					last = new RangeContainer(lo, hi);
				}
			return last;
		}

		/// <summary>Whether the coefficients can be realised together (CorrRange finds none out of range).</summary>
		internal bool IsRealizable(double[] coeffs)
		{
			try
			{
				CorrRange(coeffs);
				return true;
			}
			catch (MiroriaException)
			{
				return false;
			}
		}

		/// <summary>
		/// A new matrix of NumCorrElements coefficients that CorrRange accepts. Each unit's own element (C12, C34, ...) goes to that unit.
		/// </summary>
		public override double[] CorrMatrix
		{
			set
			{
				SR5500Suite suite = (SR5500Suite)_upPtr;
				if (value.Length != NumCorrElements)
					throw new MiroriaException("The correlation matrix needs " + NumCorrElements + " elements; " + value.Length + " were given.");
				CorrRange(value);
				_corrMatrix = (double[])value.Clone();
				_suiteCorrValid = true;
				if (_suiteVsInstrType != SuiteCorrelType.SuiteBased) return;
				int[] own = { 0, 5, 14, 27 };
				for (int u = 0; u < suite._units.Count && u < own.Length; u++)
				{
					SR5500 unit = (SR5500)suite._units[u];
					if (unit.IsActiveInSuite && unit.NumChannels == 2 && own[u] < value.Length)
						((DriverFunction.SR5500DriverCorrelation)unit._correlation).CorrelationVec = new double[] { value[own[u]] };
				}
			}
		}

		/// <summary>The element at index, as in the matrix.</summary>
		public override double this[int index]
		{
			get { return _corrMatrix[index]; }
		}
	}
}
