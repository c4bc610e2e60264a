/*
 * TAS4500 instrument class exposed to COM, with its events described by the IInstrumentEvents
 * source interface. It keeps the channel list and a public command queue, and its connect,
 * disconnect and uninit hooks are empty. It implements the coupled-parameter event with its own
 * delegate field, guarded by a lock on the instance.
 */
namespace Miroria.WirelessChEmulator
{
    using DriverFunction;
    using Framework;
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Collections;

    [ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("Miroria.WirelessChEmulator.IInstrumentEvents")]
    public class TAS4500 : Instrument, _TAS4500
    {
        internal TAS4500ChannelList _channels;

        public Queue CmdQueue;

        private CoupledParamChangeHandler coupledParamChangeHandler;

		internal void PreConnect4500()
        {
        }

		internal void PostDisconnect4500()
        {
        }

        public virtual void UnInit4500()
        {
        }

		public override object ConvertCmdRcvd(ParamElement P, string str)
        {
            return null;
        }

        /// <summary>
        /// Public entry that forwards to raise_OnCoupledParamChange; with no subscribers nothing
        /// happens.
        /// </summary>
        public override void Fire_OnCoupledParamChange(object sender, CoupledParamEventArgs args)
        {
            this.raise_OnCoupledParamChange(sender, args);
        }

        public override bool IsExtFreqRangeAvailable
		{
			[return: MarshalAs(UnmanagedType.VariantBool)]
			get
			{
				bool isCCached = true;
				ParamElement paramObj;
				TAS4500 instrument = null;

				paramObj = null;
				instrument = this;
				RangeCheckType eRangeCheckType = RangeCheckType.TAS4500_IsExtFreqRangeAvailable;

				paramObj = this.paramDB[eRangeCheckType] as ParamElement;

				// When the cache is disabled and the link is connected, the value is read from the
				// instrument and converted by ConvertCmdRcvd; otherwise, including whenever the
				// cache is on, the parameter's stored CurrValue is returned.
				return ((instrument.Operation.IsCacheEnabled != isCCached) && instrument.Comm.IsConnected) ? ((bool)ConvertCmdRcvd(paramObj, instrument.Comm.Receive(CreateRcvCmd(paramObj)))) : ((bool)paramObj.CurrValue);
			}
		}

        public override event CoupledParamChangeHandler OnCoupledParamChange
        {
            // Both accessors and the raise method are synchronized on this instance, so
            // subscribing, unsubscribing and firing never overlap; handlers therefore run while
            // that lock is held.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.coupledParamChangeHandler = (CoupledParamChangeHandler) Delegate.Combine(this.coupledParamChangeHandler, value);
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.coupledParamChangeHandler = (CoupledParamChangeHandler) Delegate.Remove(this.coupledParamChangeHandler, value);
            }
        }

        [MethodImpl(MethodImplOptions.Synchronized)]
        protected override void raise_OnCoupledParamChange(object sender, CoupledParamEventArgs e)
        {
            if (this.coupledParamChangeHandler != null)
            {
                this.coupledParamChangeHandler(sender, e);
            }
        }
    }
}
