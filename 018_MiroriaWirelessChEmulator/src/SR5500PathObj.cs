/*
 * Encodes the changed fading settings of one SR5500 path into a byte stream. Each Fill method
 * looks up one parameter in paramDB by RangeCheckType. When that parameter is dirty or force is
 * true, the method clears the dirty flag, sets pathInfoIncluded, sets header bits in PHB and
 * appends the value's bytes to PathParamBytes at numParamBytes. Values are written low byte first,
 * and the bytes appear in the order the Fill methods are called, so the caller decides both that
 * order and buffer sizes large enough to hold them. FillBDParams groups five parameters under one
 * header bit.
 */
using System;
using System.ComponentModel;
using System.Resources;
using Miroria.WirelessChEmulator;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;
using System.Runtime.InteropServices;


namespace Miroria.WirelessChEmulator
{
    [ClassInterface(ClassInterfaceType.None)]
    public partial class SR5500PathObj : PathObj, _SR5500PathObj
	{
        #region Public Members
        /// <summary>
        /// Each Fill sets 0x10 in PHB[0] and its own bit in PHB[1]: fade shape 0x1, Doppler 0x2,
        /// LOS 0x4, Rician K 0x8, Nakagami M 0x10, phase shift 0x20, frequency shift 0x40 and BD
        /// parameters 0x80. FillBDParams also writes PHB[2].
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]public byte[] PHB;
        [EditorBrowsable(EditorBrowsableState.Never)]public byte[] PathParamBytes;
        /// <summary>
        /// Write position in PathParamBytes. Each Fill advances it by the bytes it appends and none
        /// of them resets it, so whoever starts a new stream must set it back.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Never)]public int numParamBytes;
        #endregion Public Members

        #region Private/Internal Members
        /// <summary>
        /// Cleared at the end of every FillBDParams call, whether or not bytes were written.
        /// </summary>
        internal bool shouldUpdateBDParams;
        #endregion Private/Internal Members
        #region HandleGroup

        internal void FillFadeShape(bool force)
        {
            ParamElement P = null;
            RangeCheckType RCT;

            RCT = RangeCheckType.SR5500_PathFadeShape;
            P = paramDB[RCT] as ParamElement;
            // force resends the value even when it is not dirty; the dirty flag is cleared in both
            // cases.
            if (P.IsDirty == true || force == true)
            {
                FadingSpectrumShapeType fSpectrumShape;
                fSpectrumShape = (FadingSpectrumShapeType)P.CurrValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x1;
            PHB[0] |= 0x10;
                // Only the low 8 bits of the enum value are kept.
                PathParamBytes[numParamBytes++] = (byte)((int)fSpectrumShape & 0xff);
            }
        }

        internal void FillDopplerFreq(bool force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathFadDoppFreq;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                int fDoppFreq;
                fDoppFreq = (int)P.CoercedValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x2;
                PHB[0] |= 0x10;
                // Written as 24-bit little-endian: a fDoppFreq of 0x012345 becomes 0x45, 0x23,
                // 0x01, and any bits above bit 23 are dropped.
                PathParamBytes[numParamBytes++] = (byte)(fDoppFreq & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fDoppFreq >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fDoppFreq >> 16 & 0xff);
            }
        }

        internal void FillFreqShift(Boolean force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathFreqShift;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                int frequencyShift;
                frequencyShift = (int)P.CoercedValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x40;
                PHB[0] |= 0x10;
                // A negative shift keeps the low 24 bits of its two's-complement form, so -1 is
                // written as 0xFF, 0xFF, 0xFF.
                PathParamBytes[numParamBytes++] = (byte)(frequencyShift & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(frequencyShift >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(frequencyShift >> 16 & 0xff);
            }
        }
        
        internal void FillLOS(Boolean force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_Path_LOSFS;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                int fLOSFS;
                fLOSFS = (int)P.CoercedValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x4;
                PHB[0] |= 0x10;
                PathParamBytes[numParamBytes++] = (byte)(fLOSFS & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fLOSFS >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fLOSFS >> 16 & 0xff);
            }
        }

        internal void FillRicianK(Boolean force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathRicianK;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                short fRicianK;
                // Cast to short and written as two bytes, low byte first; for example, 300 gives
                // 0x2C, 0x01.
                fRicianK = (short)P.CoercedValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x8;
                PHB[0] |= 0x10;
                PathParamBytes[numParamBytes++] = (byte)(fRicianK & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fRicianK >> 8 & 0xff);
            }
        }

        internal void FillNakagamiM(Boolean force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathNakagamiM;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                byte fNakagamiM;
                NakagamiMType nMType;
                nMType = (NakagamiMType)P.CurrValue;
                // The enum is converted to a single byte, which the & 0xff below leaves unchanged.
                fNakagamiM = (byte)nMType;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x10;
                PHB[0] |= 0x10;
                PathParamBytes[numParamBytes++] = (byte)(fNakagamiM & 0xff);
            }
        }

        internal void FillPhaseShift(Boolean force)
        {
            ParamElement P = null;
            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathPhaseShift;
            P = paramDB[RCT] as ParamElement;
            if (P.IsDirty == true || force == true)
            {
                short fPhaseShift;
                // Written as two bytes like FillRicianK, so -2 becomes 0xFE, 0xFF.
                fPhaseShift = (short)P.CoercedValue;
                pathInfoIncluded = true;
                P.IsDirty = false;
                PHB[1] |= (Byte)0x20;
                PHB[0] |= 0x10;
                PathParamBytes[numParamBytes++] = (byte)(fPhaseShift & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fPhaseShift >> 8 & 0xff);
            }
        }

        internal void FillBDParams(Boolean force)
        {
            ParamElement P = null;

            bool paramsDirty = false;

            int fStateDuration, fStartOffset, fIntraDep, fExtraDep;
            byte HInfoBits, numActiveDelBins;

            RangeCheckType RCT;
            RCT = RangeCheckType.SR5500_PathBDStateDuration;
            P = paramDB[RCT] as ParamElement;
            // All five parameters are read, and any dirty flags are cleared, before force is
            // checked. After any call all five are clean, and one dirty parameter is enough to
            // resend all five.
            fStateDuration = (int)P.CoercedValue;
            if (P.IsDirty == true)
            {
                paramsDirty = true;
                P.IsDirty = false;
            }

            RCT = RangeCheckType.SR5500_PathBDStartOffset;
            P = paramDB[RCT] as ParamElement;
            fStartOffset = (int)P.CoercedValue;
            if (P.IsDirty == true)
            {
                paramsDirty = true;
                P.IsDirty = false;
            }

            RCT = RangeCheckType.SR5500_PathBDIntDep;
            P = paramDB[RCT] as ParamElement;
            fIntraDep = (int)P.CurrValue;
            if (P.IsDirty == true)
            {
                paramsDirty = true;
                P.IsDirty = false;
            }

            RCT = RangeCheckType.SR5500_PathBDExtDep;
            P = paramDB[RCT] as ParamElement;
            fExtraDep = (int)P.CurrValue;
            if (P.IsDirty == true)
            {
                paramsDirty = true;
                P.IsDirty = false;
            }

            RCT = RangeCheckType.SR5500_PathNumActiveDelayBins;
            P = paramDB[RCT] as ParamElement;
            // Cast to int and then to byte, so only the low 8 bits survive.
            numActiveDelBins = (byte)(int)P.CurrValue;
            if (P.IsDirty == true)
            {
                paramsDirty = true;
                P.IsDirty = false;
            }

            if (paramsDirty == true || force == true)
            {
                pathInfoIncluded = true;

                // DelayMode & 0x7 is moved to bits 2 to 4; for example, a DelayMode of 3 gives
                // 0x0C.
                HInfoBits = (byte)(((int)DelayMode & 0x7) << 2);    // bits 2,3,4 represent delay_mode
                // Bits 2 and 3 are cleared before the OR, so the new DelayMode bits replace the
                // old ones there.
                PHB[2] &= 0xFB;                                     // bit 2 - 0 fixed duration;
                PHB[2] &= 0xF7;                                     // bit 3 - 0 fixed offset;
                PHB[2] |= (byte)HInfoBits;
                PHB[1] |= (Byte)0x80;
                PHB[0] |= 0x10;
                PHB[2] |= 0x40;										// bit 6 - relative intradependence = 0, extra dependence = 1

                // Written in a fixed order that differs from the reads above: start offset, state
                // duration, intradependence and extradependence in three bytes each, then one byte
                // of active delay bins, 13 bytes in all.
                PathParamBytes[numParamBytes++] = (byte)(fStartOffset & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fStartOffset >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fStartOffset >> 16 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fStateDuration & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fStateDuration >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fStateDuration >> 16 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fIntraDep & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fIntraDep >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fIntraDep >> 16 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fExtraDep & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fExtraDep >> 8 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(fExtraDep >> 16 & 0xff);
                PathParamBytes[numParamBytes++] = (byte)(numActiveDelBins & 0xff);
            }

            shouldUpdateBDParams = false;
        }

        #endregion

        #region OverridenMethodsFromPathObj

        internal override object UpPtr
        {
            get
            {
                // The as cast gives null when the owner is not an SR5500ChannelObj.
                return _upPtr as SR5500ChannelObj;
            }
        }
        [EditorBrowsable(EditorBrowsableState.Never)]
        public override object ConvertCmdRcvd(ParamElement P, string str)
        {
            // Replies for path parameters are parsed the same way as for the interferer, through
            // SR5500Params.Parse.
            return SR5500Params.Parse(P, str);
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public virtual void EnqueueDirtyParams()
        {
        }

        public override double GetFadingDoppFrequency()
        {
            return this.FadingDoppFrequency;
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public override DriverRangeChecker RangeChecker
        {
            get
            {
                return this._pathrangechecker;
            }
        }
        #endregion OverridenMethodsFromPathObj
    }
}
