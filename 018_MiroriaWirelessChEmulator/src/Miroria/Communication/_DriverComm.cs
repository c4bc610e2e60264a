/*
 * Declares the COM dispatch interface of the instrument link. It has one block each for serial,
 * GPIB and Ethernet, each with string and byte-array send and receive plus connect and disconnect.
 * It also has a transport-neutral Send, Receive, Connect and DisConnect set, addressing
 * properties, trace settings and disconnection hooks. Late-bound callers bind to each member's
 * fixed DispId, so renumbering one breaks existing scripts. The TASInterface and TASTransaction
 * objects beneath the link are exposed as settable properties.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Miroria.TASCommunications;

namespace Miroria.Communication
{
    /// <summary>
    /// Serial, GPIB and Ethernet link to the instrument.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("65C407D3-2109-4cc4-983B-F21648082D50")]
    public interface _DriverComm
    {
        [DispId(1610743852)]
        TASInterface _intfc { get; set; }

        [DispId(1610743854)]
        TASTransaction _trans { get; set; }

        #region Serial
        [DispId(1610743812)]
        void SendSerial(string s);

        /// <summary>
        /// Each receive member takes an argument of the same type it returns: a string here and a
        /// byte array in the byte forms.
        /// </summary>
        [DispId(1610743813)]
        string ReceiveSerial(string s);

        [DispId(1610743814)]
        void SendByteSerial(byte[] s);

        [DispId(1610743815)]
        byte[] ReceiveByteSerial(byte[] s);

        [DispId(1610743816)]
        void ConnectSerial();

        [DispId(1610743817)]
        void DisConnectSerial();
        #endregion

        #region GPIB
        [DispId(1610743818)]
        void SendGPIB(string s);

        [DispId(1610743819)]
        string ReceiveGPIB(string s);

        [DispId(1610743820)]
        void SendByteGPIB(byte[] s);

        [DispId(1610743821)]
        byte[] ReceiveByteGPIB(byte[] s);

        [DispId(1610743822)]
        void ConnectGPIB();

        [DispId(1610743823)]
        void DisConnectGPIB();
        #endregion

        #region Ethernet
        [DispId(1610743824)]
        void SendEthernet(string s);

        [DispId(1610743825)]
        string ReceiveEthernet(string s);

        [DispId(1610743826)]
        void SendByteEthernet(byte[] s);

        [DispId(1610743827)]
        byte[] ReceiveByteEthernet(byte[] s);

        [DispId(1610743828)]
        void ConnectEthernet();

        [DispId(1610743829)]
        void DisConnectEthernet();
        #endregion

        [DispId(1610743830)]
        string ExtractResponse(string sendVal, string recvVal);

        [DispId(1610743831)]
        void CommInitFunction(string prompt);

        [DispId(1610743832)]
        void CommEthernetReInitFunction();

        [DispId(1610743868)]
        MiroriaIOTraceListener Listener { get; set; }

        /// <summary>
        /// VariantBool marshals the trace flag as VARIANT_BOOL in both directions, while
        /// IsConnected below is read-only.
        /// </summary>
        [DispId(1610743833)]
        bool IsCommTraceEnabled
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }

        [DispId(1610743835)]
        bool IsConnected
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
        }

        /// <summary>
        /// Send_2 and Receive_2 are the string forms, while Send and Receive take and return byte
        /// arrays.
        /// </summary>
        [DispId(1610743837)]
        void Send_2(string s);

        [DispId(1610743839)]
        string Receive_2(string s);

        [DispId(1610743836)]
        void Send(byte[] s);

        [DispId(1610743838)]
        byte[] Receive(byte[] s);

        [DispId(1610743840)]
        void Connect();

        [DispId(1610743841)]
        void DisConnect();

        /// <summary>
        /// The property is typed as GPIBAddressType, whose members cover addresses 1 to 30.
        /// </summary>
        [DispId(1610743842)]
        GPIBAddressType GpibAddress { get; set; }

        [DispId(1610743844)]
        string IPAddress { get; set; }

        [DispId(1610743846)]
        void RaiseOnDisconnection();

        /// <summary>
        /// It takes no arguments and returns nothing, like DisconnectionHandler, so it fits that
        /// delegate's signature.
        /// </summary>
        [DispId(1610743847)]
        void CommDllDisconnectHandler();
    }//_DriverComm
}//namespace Miroria.Communication
