/*
 * Declares the shared types of the communication layer: enums whose values are the baud rate or
 * bus address itself, delegates for trace and disconnection notices, and COM-visible interfaces
 * for the trace event source, its argument object and a trace listener. CommTraceWriteHandler and
 * DisconnectionHandler have the same signatures as the two methods of ICommTraceEvents. The
 * DispIds fix the numbers that late-bound clients bind to, so changing one breaks existing
 * callers.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Miroria.Communication
{
    /// <summary>
    /// Each member's value is the rate in bits per second, so casting gives the rate directly, e.g.
    /// (int)BaudRateType.B9600 is 9600. There is no member for 0, so an unset field holds no named
    /// rate.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum BaudRateType
    {
        B1200 = 1200,
        B2400 = 2400,
        B4800 = 4800,
        B9600 = 9600,
        B19200 = 19200,
        B38400 = 38400,
        B115200 = 115200,
    }

    public delegate void CommTraceWriteHandler(object sender, CommTraceEventArgs args);

    /// <summary>
    /// Serial is 0, so a default or uninitialised CommType reads as Serial.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    public enum CommType
    {
        Serial = 0,
        GPIB = 1,
        Ethernet = 2,
    }

    public delegate void DisconnectionHandler();

    /// <summary>
    /// Values equal the bus address, 1 through 30. There is no member for 0, so
    /// default(GPIBAddressType) is not a named address.
    /// </summary>
    public enum GPIBAddressType
    {
        GPIBAddr1 = 1,
        GPIBAddr2 = 2,
        GPIBAddr3 = 3,
        GPIBAddr4 = 4,
        GPIBAddr5 = 5,
        GPIBAddr6 = 6,
        GPIBAddr7 = 7,
        GPIBAddr8 = 8,
        GPIBAddr9 = 9,
        GPIBAddr10 = 10,
        GPIBAddr11 = 11,
        GPIBAddr12 = 12,
        GPIBAddr13 = 13,
        GPIBAddr14 = 14,
        GPIBAddr15 = 15,
        GPIBAddr16 = 16,
        GPIBAddr17 = 17,
        GPIBAddr18 = 18,
        GPIBAddr19 = 19,
        GPIBAddr20 = 20,
        GPIBAddr21 = 21,
        GPIBAddr22 = 22,
        GPIBAddr23 = 23,
        GPIBAddr24 = 24,
        GPIBAddr25 = 25,
        GPIBAddr26 = 26,
        GPIBAddr27 = 27,
        GPIBAddr28 = 28,
        GPIBAddr29 = 29,
        GPIBAddr30 = 30,
    }

    /// <summary>
    /// Events raised by the communication layer.
    /// </summary>
    [Guid("8A4A64F7-7E51-43b5-B9D1-5BF5E7E5FA01")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICommTraceEvents
    {
        [DispId(1610743808)]
        void OnCommTraceWrite(object sender, CommTraceEventArgs args);

        [DispId(1610743809)]
        void OnDisconnection();
    }//ICommTraceEvents

    /// <summary>
    /// These four delegates take no arguments and return nothing. Being internal, they cannot be
    /// reached from COM clients.
    /// </summary>
    internal delegate void InstrumentInitDelegate();

    internal delegate void InstrumentPostDisconnectDelegate();

    internal delegate void InstrumentPreConnectDelegate();

    internal delegate void InstrumentUnInitDelegate();

    [Guid("473973D8-FE7C-4199-8B83-67A0FB6FAF01")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    public interface _CommTraceEventArgs
    {
        [DispId(1610743812)]
        string Message { get; set; }

        /// <summary>
        /// DispId 0 makes ToString the default member, so a late-bound client that reads the object
        /// as a plain value gets this string.
        /// </summary>
        [DispId(0)]
        string ToString();
    }//_CommTraceEventArgs

    [EditorBrowsable(EditorBrowsableState.Never)]
    [Guid("667A149C-6593-4b30-80F6-B7F13D65FC2A")]
    public interface _MiroriaIOTraceListener
    {
        [DispId(1610743821)]
        void Write(string message);

        [DispId(1610743825)]
        void WriteLine(string message);

        [DispId(1610743838)]
        bool ReportTime
        {
            // VariantBool marshals the flag as a COM VARIANT_BOOL (-1 true, 0 false) in both
            // directions, here and on ReportToConsole.
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }

        [DispId(1610743840)]
        bool ReportToConsole
        {
            [return: MarshalAs(UnmanagedType.VariantBool)]
            get;
            [param: MarshalAs(UnmanagedType.VariantBool)]
            set;
        }
    }//_MiroriaIOTraceListener
}//namespace Miroria.Communication
