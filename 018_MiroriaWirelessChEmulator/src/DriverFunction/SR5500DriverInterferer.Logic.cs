using System;
using System.Globalization;
using Miroria.WirelessChEmulator.Errors;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.WirelessChEmulator.DriverFunction
{
    // A channel's AWGN interferer, sent as "chanN:int:name value" (see SR5500Params). Its C/I
    // range follows the channel: the noise over the interferer bandwidth, with the carrier, must
    // stay within the unit's output levels.
    public partial class SR5500DriverInterferer
    {
        internal SR5500ChannelObj Channel { get { return (SR5500ChannelObj)_upPtr; } }

        internal ParamElement Param(RangeCheckType type)
        {
            return paramDB[type] as ParamElement;
        }

        internal object Get(RangeCheckType type)
        {
            ParamElement P = Param(type);
            return Channel.Unit.ReadParam(P, CreateRcvCmd(P), ConvertCmdRcvd);
        }

        /// <summary>AWGN needs the unit's AWGN option; switching it on fits C/I to the channel.</summary>
        public override InterfererModeType Mode
        {
            get { return (InterfererModeType)Get(RangeCheckType.SR5500_IntMode); }
            set
            {
                if (value != InterfererModeType.OFF && !Channel.Unit.InstrOptions.IsAWGNOptionAvailable)
                    throw new FeatureAbsentException("AWGN");
                SR5500.StoreParam(Param(RangeCheckType.SR5500_IntMode), value, _rangeChecker);
                UpdateCtoIRange(true);
                Channel.Unit.ExposeAndSendDirtyParams();
            }
        }

        public override double Bandwidth
        {
            get { return (double)Get(RangeCheckType.SR5500_IntBandwidth); }
            set
            {
                double receiver = (double)Channel.Param(RangeCheckType.SR5500_ChanReceiverBW).CurrValue;
                if (value < receiver)
                {
                    // The parameter name, the value, and the interferer bandwidths that are not below
                    // the receiver bandwidth, of which the message tells.
                    RangeListContainer range = new RangeListContainer();
                    foreach (RangeContainer r in (_rangeChecker._ranges[RangeCheckType.SR5500_IntBandwidth] as RangeListContainer).List)
                        if (Convert.ToDouble(r.MaxVal) >= receiver) range.Add(r.MinVal, r.MaxVal);
                    throw new PropOutOfRangeException("Bandwidth", value, value.ToString(CultureInfo.InvariantCulture), range);
                }
                SR5500.StoreParam(Param(RangeCheckType.SR5500_IntBandwidth), value, _rangeChecker);
                UpdateCtoIRange(true);
                Channel.Unit.ExposeAndSendDirtyParams();
            }
        }

        public override double CToIRatio
        {
            get { return (double)Get(RangeCheckType.SR5500_IntCToI); }
            set { Channel.Unit.WriteParam(Param(RangeCheckType.SR5500_IntCToI), value, _rangeChecker); }
        }

        /// <summary>Fits the C/I range to the channel's present receiver bandwidth and output level.</summary>
        internal void UpdateCtoIRange(bool notify)
        {
            SR5500ChannelObj ch = Channel;
            Update_CtoI_Range2((double)Param(RangeCheckType.SR5500_IntBandwidth).CurrValue,
                (double)ch.Param(RangeCheckType.SR5500_ChanReceiverBW).CurrValue,
                (double)ch.Param(RangeCheckType.SR5500_ChanOutputLvl).CurrValue, ch.Unit, ch.ChanIndex, notify);
        }

        /// <summary>
        /// The interferer bandwidth bwi is raised to the receiver bandwidth rbw when below it. C/I
        /// (carrier to noise in rbw, at carrier power chPout) then ranges from where the carrier
        /// and the noise over bwi reach the highest output level (-30 dBm) to where the noise
        /// falls to the lowest (-110 dBm), within -30..32 dB; a C/I outside is moved to the range,
        /// and with no range left the AWGN is switched off. Each change raises
        /// OnCoupledParamChange when enable_coupledParamMsg is set and the AWGN is on.
        /// </summary>
        internal override void Update_CtoI_Range2(double bwi, double rbw, double chPout,
            object upptr, int chnum, bool enable_coupledParamMsg)
        {
            SR5500 unit = (SR5500)upptr;
            ParamElement mode = Param(RangeCheckType.SR5500_IntMode);
            enable_coupledParamMsg &= (InterfererModeType)mode.CurrValue != InterfererModeType.OFF;
            if (bwi < rbw)
            {
                bwi = rbw <= 6500000.0 ? 6500000.0 : rbw <= 13000000.0 ? 13000000.0 : 26000000.0;
                SR5500.StoreParam(Param(RangeCheckType.SR5500_IntBandwidth), bwi, null);
                if (enable_coupledParamMsg) unit.FireCoupled("Interferer bandwidth changed to " + bwi.ToString(CultureInfo.InvariantCulture), "Interferer Bandwidth", bwi, chnum, -1);
            }
            double spread = 10.0 * Math.Log10(bwi / rbw);
            double headroom = Math.Pow(10.0, -3.0) - Math.Pow(10.0, chPout / 10.0);
            double lo = headroom > 0 ? Math.Max(-30.0, chPout + spread - 10.0 * Math.Log10(headroom)) : double.PositiveInfinity;
            double hi = Math.Min(32.0, chPout + spread + 110.0);
            if (lo > hi)
            {
                if ((InterfererModeType)mode.CurrValue == InterfererModeType.OFF) return;
                SR5500.StoreParam(mode, InterfererModeType.OFF, null);
                if (enable_coupledParamMsg) unit.FireCoupled("hardware limits: the composite channel output power has exceeded limits and AWGN was disabled", "Interferer Mode", InterfererModeType.OFF, chnum, -1);
                return;
            }
            lo = Math.Ceiling(lo * 100.0) / 100.0;
            hi = Math.Floor(hi * 100.0) / 100.0;
            RangeListContainer range = new RangeListContainer();
            range.Add(lo, hi);
            _rangeChecker._ranges[RangeCheckType.SR5500_IntCToI] = range;
            ParamElement ctoi = Param(RangeCheckType.SR5500_IntCToI);
            double c = (double)ctoi.CurrValue;
            if (c >= lo && c <= hi) return;
            c = Math.Min(Math.Max(c, lo), hi);
            SR5500.StoreParam(ctoi, c, null);
            if (enable_coupledParamMsg) unit.FireCoupled("C/I changed to " + c.ToString("0.00", CultureInfo.InvariantCulture), "C/I", c, chnum, -1);
        }
    }
}
