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
		/// Checks the leading coefficients of the matrix column by column: each must lie in the
		/// range that the ones before it leave (solve_rv; the first of each column may take 0..1).
		/// The first one outside gives ArrayElemOutOfRangeException with its range; else the range
		/// that the next element may take given them is returned.
		/// </summary>
		public override RangeContainer CorrRange(double[] corrMatrix)
		{
			for (int idx = 0; ; idx++)
			{
				int j = Branches(idx + 1) - 1, i = idx - j * (j - 1) / 2;
				double lo = 0.0, hi = 1.0;
				if (i > 0)
				{
					solve_rv(i, j);
					lo = Math.Round(Math.Min(pij1, pij2), 3);
					hi = Math.Round(Math.Max(pij1, pij2), 3);
				}
				if (idx == corrMatrix.Length) return new RangeContainer(lo, hi);
				if (corrMatrix[idx] < lo || corrMatrix[idx] > hi)
				{
					RangeListContainer range = new RangeListContainer();
					range.Add(lo, hi);
					throw new ArrayElemOutOfRangeException("Correlation matrix element " + idx + " is out of the range the elements before it allow", idx, range);
				}
				p[i, j] = _compVsEnvMode == SuiteCorrelMode.Envelope ? Math.Sqrt(corrMatrix[idx]) : corrMatrix[idx];
			}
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
		/// A new matrix of NumCorrElements coefficients that CorrRange accepts. In suite-based
		/// correlation the units' channels then get the coefficients that realise it (sendTaps).
		/// </summary>
		public override double[] CorrMatrix
		{
			set
			{
				if (value.Length != NumCorrElements)
					throw new MiroriaException("The correlation matrix needs " + NumCorrElements + " elements; " + value.Length + " were given.");
				CorrRange(value);
				_corrMatrix = (double[])value.Clone();
				_suiteCorrValid = true;
				sendTaps();
			}
		}

		/// <summary>
		/// In suite-based correlation, realises a valid matrix (p as CorrRange left it). The branches
		/// are the counted units' channels in suite order. The first two share sources 1 and 2
		/// symmetrically (a); branch j of the later ones mixes the branches before it by the weights
		/// calc_vector gives and its own source j+1 by the share violation leaves (groups b to k).
		/// Each branch's taps become its channel's coefficients on the eight sources (chanN:ccof1..8).
		/// </summary>
		internal void sendTaps()
		{
			if (!_suiteCorrValid || _suiteVsInstrType != SuiteCorrelType.SuiteBased) return;
			SR5500Suite suite = (SR5500Suite)_upPtr;
			double[][] groups = { b, c, f, g, h, k };
			numBranches = Branches(_corrMatrix.Length);
			a[0] = (Math.Sqrt(1 + p[0, 1]) + Math.Sqrt(1 - p[0, 1])) / 2;
			a[1] = (Math.Sqrt(1 + p[0, 1]) - Math.Sqrt(1 - p[0, 1])) / 2;
			for (int j = 2; j < numBranches; j++)
			{
				double entered = p[j - 1, j];
				solve_rv(j - 1, j);
				p[j - 1, j] = entered;
				calc_vector(j, groups[j - 2]);
				groups[j - 2][j] = Math.Sqrt(Math.Max(0, violation(groups[j - 2], p)));
			}
			build_single_layer_coefficients();
			int branch = 0;
			for (int u = 0; u < suite._units.Count; u++)
			{
				SR5500 unit = (SR5500)suite._units[u];
				if (u > 0 && !unit.IsActiveInSuite) continue;
				for (int ch = 0; ch < unit._channels.Count && ch < 2 && branch < numBranches; ch++, branch++)
				{
					// Group m (branch m, or branches 0 and 1 for m = 1) starts at tap m(m+1)/2 - 1.
					int m = Math.Max(branch, 1);
					double[] row = new double[8];
					for (int s = 0; s <= m; s++) row[s] = taps[m * (m + 1) / 2 - 1 + (branch == 1 ? 1 - s : s)];
					unit._channels[ch].CorrCoeff = row;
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
