/*
 * Tracks which optional hardware an SR5500 has: the extended and mid frequency ranges and the AWGN
 * option. SetInstrOptionsInAPI sets the three flags from characters of an option string.
 * AlignStateToOptions then changes any stored settings of the unit that the new flags no longer
 * allow. All three flags start true, so every option is reported as present until a string is
 * applied.
 */
using System.Xml.Serialization;
using Miroria.WirelessChEmulator.DriverFunction;
using Miroria.WirelessChEmulator.Framework;
using Miroria.WirelessChEmulator.Errors;
using System.Runtime.InteropServices;

namespace Miroria.WirelessChEmulator
{
    [ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500InstrOptions : _SR5500InstrOptions
    {
        internal object instrument;
        internal bool _isExtFreqRangeAvailable = true;
        internal bool _isAWGNOptionAvailable = true;
        internal bool _isMidFreqRangeAvailable = true;

        internal SR5500InstrOptions(object instr)
        {
            instrument = instr;
        }

        internal void SetInstrOptionsInAPI(string options)
        {
            // Characters 1, 2 and 4 are read, each '1' meaning present and any other character
            // absent; for example, "01001" gives extended range on, mid range off and AWGN on. A
            // string shorter than five characters throws IndexOutOfRangeException, and
            // AlignStateToOptions is then not reached.
            if (options[1] == '1')
            {
                this._isExtFreqRangeAvailable = true;
            }
            else
            {
                this._isExtFreqRangeAvailable = false;
            }

            if (options[4] == '1')
            {
                this._isAWGNOptionAvailable =  true;
            }
            else
            {
                this._isAWGNOptionAvailable = false;
            }

            if (options[2] == '1')
            {
                this._isMidFreqRangeAvailable =  true;
            }
            else
            {
                this._isMidFreqRangeAvailable = false;
            }

            this.AlignStateToOptions();
        }

        public virtual bool IsExtFreqRangeAvailable
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._isExtFreqRangeAvailable;
            }
        }

        public virtual bool IsAWGNOptionAvailable
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._isAWGNOptionAvailable;
            }
        }

        public virtual bool IsMidFreqRangeAvailable
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get
            {
                return this._isMidFreqRangeAvailable;
            }
        }

        /// <summary>
        /// Takes back what the unit's options do not allow: an RF frequency mode of a range it
        /// lacks returns to the lower band, and without the AWGN option the interferers are off.
        /// </summary>
        internal void AlignStateToOptions()
        {
            // Throws InvalidCastException if the stored instrument is not an SR5500.
            SR5500 unit = (SR5500)instrument;
            ParamElement mode = unit.Param(RangeCheckType.SR5500_RFFreqMode);
            RFFrequencyModeType freqMode = (RFFrequencyModeType)mode.CurrValue;
            // Because && binds tighter than ||, this reads as (upper band without extended range)
            // or (mid band without mid range).
            if (freqMode == RFFrequencyModeType.BothUpperBand && !_isExtFreqRangeAvailable
                || freqMode == RFFrequencyModeType.BothMidBand && !_isMidFreqRangeAvailable)
            {
                SR5500.StoreParam(mode, RFFrequencyModeType.BothLowerBand, null);
                // Runs right after the new mode is stored, so it sees BothLowerBand.
                unit.UpdateFreqModeRangeChanges();
            }
            // Returning here skips only the interferer loop; the frequency check above runs either
            // way.
            if (_isAWGNOptionAvailable) return;
            for (int i = 0; i < unit.NumChannels; i++)
                SR5500.StoreParam(((DriverFunction.SR5500DriverInterferer)unit[i].Interferer).Param(RangeCheckType.SR5500_IntMode), InterfererModeType.OFF, null);
        }
	}
}
