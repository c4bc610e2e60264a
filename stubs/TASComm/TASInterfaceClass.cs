// Stand-in for the TAS communications COM server's interface coclass (Mono has no COM).
// It talks to the instrument over a TCP remote socket (commMode tasCommModeEther) or a serial
// port (tasCommModeCRLFDirect, through System.IO.Ports); GPIB and the server's debug monitor are
// not to be had. The serial device for COMn is named by the environment variable TAS_COMn
// (e.g. TAS_COM1=/dev/ttyUSB0); without it COMn is "COMn" on Windows and /dev/ttyS(n-1) elsewhere.
// A pseudo-terminal (e.g. one end of a socat pair standing for the cable) refuses the modem-line
// ioctls of Mono's SerialPort: it is opened as a plain device.
using System;
using System.IO;
using System.IO.Ports;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

namespace Miroria.TASCommunications
{
	public class TASInterfaceClass : TASInterface
	{
		private const string TimeoutMessage = "Response terminator not received in timeout period.";

		private TcpClient _tcp;
		private SerialPort _serial;
		private Stream _stream;
		// Everything received since the last transaction, one char per byte; also the lock that
		// the receiving thread pulses when data arrives.
		private readonly StringBuilder _rx = new StringBuilder();
		// True while a reply is still on its way that no transaction reads: the prompt a remote
		// socket greets with, or the reply to a transaction sent with RespExpect false.
		private bool _unread;

		public event __TASInterface_debugMonUpdateEventHandler debugMonUpdate;
		/// <summary>Raised when the far side closes the connection.</summary>
		public event __TASInterface_portResetEventHandler portReset;

		public CommModes commMode { get; set; }
		public string RemoteHostIpAddress { get; set; } = "";
		/// <summary>Empty means the instrument's remote port, tasWnskRemotePortNumber1.</summary>
		public string RemotePortNumber { get; set; } = "";
		public CommPorts CommPort { get; set; } = CommPorts.tasCommPort1;
		public BitRates BitRate { get; set; } = BitRates.tasBitRate9600bps;
		public DataBitValues DataBits { get; set; } = DataBitValues.tasDataBits8;
		public StopBitValues StopBits { get; set; } = StopBitValues.tasStopBits1;
		public ParityValues Parity { get; set; } = ParityValues.tasParityNone;
		/// <summary>Sent after each command.</summary>
		public string CmdTerm { get; set; } = "\r\n";
		/// <summary>Ends each response; the instrument's prompt.</summary>
		public string RespTerm { get; set; } = "";
		/// <summary>Strips the echoed command, the terminator and the line ends around the reply (and the rest of a prompt before it); spaces that end the reply stay.</summary>
		public bool RemoveExtraChar { get; set; }
		public bool IsPortOpen { get; private set; }
		public bool Busy { get; private set; }
		public TASProgress Progress { get; set; }
		public bool RaiseEtherPortResetErr { get; set; }

		// GPIB settings: kept, but they have no use on a socket or a serial line.
		public ITCValues ITC { get; set; } = ITCValues.tasITC_CRLF;
		public GPIBAddresses GPIBAddress { get; set; } = GPIBAddresses.tasGPIBAddr1;
		public short GPIBDirectMaxRespLength { get; set; }
		public short DTO { get; set; }
		public short IdleSPoll { get; set; }
		public short MAVSPoll { get; set; }
		public bool UseSRQ { get; set; }
		public bool EABOExpected { get; set; }
		public bool SkipIBClr { get; set; }
		public bool DelayGPIBTrans { get; set; }
		public bool WaitForMAVbitClear { get; set; }
		public double TimeDelayForMAVbit { set { } }

		public void openPort()
		{
			string device = null;
			if (commMode == CommModes.tasCommModeCRLFDirect)
			{
				int n = (int)CommPort;
				device = Environment.GetEnvironmentVariable("TAS_COM" + n) ?? (Path.DirectorySeparatorChar == '\\' ? "COM" + n : "/dev/ttyS" + (n - 1));
			}
			if (commMode == CommModes.tasCommModeEther)
			{
				_tcp = new TcpClient();
				_tcp.Connect(RemoteHostIpAddress, RemotePortNumber == "" ? (int)tasWnskPortNumers.tasWnskRemotePortNumber1 : int.Parse(RemotePortNumber));
				_stream = _tcp.GetStream();
			}
			else if (PseudoTerminal(device))
				// Mono's SerialPort can't set a pseudo-terminal's modem lines and keeps the device it
				// refuses open: a pseudo-terminal is opened as a plain device.
				_stream = new FileStream(device, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
			else if (device != null)
			{
				_serial = new SerialPort(device, (int)BitRate, (System.IO.Ports.Parity)((int)Parity - 1), (int)DataBits, (System.IO.Ports.StopBits)(int)StopBits);
				_serial.ReadTimeout = 250;
				_serial.Open();
				_stream = _serial.BaseStream;
			}
			else throw GPIBNotAvailable();
			lock (_rx)
			{
				_rx.Length = 0;
				_unread = _tcp != null;
			}
			IsPortOpen = true;
			Stream stream = _stream;
			new Thread(() => Receive(stream)) { IsBackground = true, Name = "TAS receive" }.Start();
		}

		[DllImport("libc")]
		private static extern IntPtr realpath(string path, StringBuilder resolved);

		private static bool PseudoTerminal(string device)
		{
			StringBuilder target = new StringBuilder(4096);
			return device != null && device.StartsWith("/") && realpath(device, target) != IntPtr.Zero && target.ToString().StartsWith("/dev/pts/");
		}

		public void closePort()
		{
			IsPortOpen = false;
			Stream stream = _stream;
			_stream = null;
			if (_tcp != null) _tcp.Close();
			if (_serial != null) _serial.Close();
			else if (stream is FileStream) stream.Close();
			_tcp = null;
			_serial = null;
			lock (_rx) Monitor.PulseAll(_rx);
		}

		/// <summary>
		/// Sends the command (cmd, or the byte command when IsCmdTypeString is false) and CmdTerm.
		/// When RespExpect is set, waits up to RespTimeout seconds for RespTerm and stores what
		/// came before it as the response.
		/// </summary>
		public void Transact(ref TASTransaction transaction)
		{
			TASTransactionClass trans = (TASTransactionClass)transaction;
			if (!IsPortOpen) throw new InvalidOperationException("The port is not open.");
			DateTime deadline = DateTime.UtcNow.AddSeconds((int)trans.RespTimeout);
			Busy = trans.InComm = true;
			try
			{
				byte[] request = trans.Request;
				lock (_rx)
				{
					if (_unread) WaitFor(deadline);
					_rx.Length = 0;
					_unread = !trans.RespExpect;
				}
				byte[] term = TASTransactionClass.Latin1(CmdTerm);
				byte[] message = new byte[request.Length + term.Length];
				request.CopyTo(message, 0);
				term.CopyTo(message, request.Length);
				_stream.Write(message, 0, message.Length);
				if (!trans.RespExpect) return;
				lock (_rx)
				{
					int end = WaitFor(deadline);
					if (end < 0) throw new COMException(TimeoutMessage);
					string reply = _rx.ToString(0, end);
					_rx.Remove(0, end);
					if (RemoveExtraChar)
					{
						reply = reply.Substring(0, reply.Length - RespTerm.Length).TrimStart();
						string echo = TASTransactionClass.Latin1(request).Trim();
						if (echo.Length > 0 && reply.StartsWith(echo, StringComparison.Ordinal)) reply = reply.Substring(echo.Length);
						reply = reply.TrimStart().TrimEnd('\r', '\n');
					}
					trans.SetResponse(reply);
				}
			}
			finally
			{
				Busy = trans.InComm = false;
			}
		}

		/// <summary>Waits, holding the lock on _rx, until RespTerm has arrived; returns the index just past it, or -1 at the deadline.</summary>
		private int WaitFor(DateTime deadline)
		{
			int at;
			while ((at = _rx.ToString().IndexOf(RespTerm, StringComparison.Ordinal)) < 0)
			{
				TimeSpan left = deadline - DateTime.UtcNow;
				if (left <= TimeSpan.Zero || !IsPortOpen) return -1;
				Monitor.Wait(_rx, left);
			}
			return at + RespTerm.Length;
		}

		[StructLayout(LayoutKind.Sequential)]
		private struct PollFd { public int fd; public short events, revents; }

		[DllImport("libc")]
		private static extern int poll(ref PollFd fd, uint count, int timeout);

		private void Receive(Stream stream)
		{
			byte[] buffer = new byte[4096];
			int count = buffer.Length;
			// Under Mono closing a device opened as a FileStream neither ends a Read waiting on it nor
			// closes the device until that Read returns: the reader waits for data (POLLIN) at most
			// 250 ms at a time, and reads only while its stream is the open port's.
			PollFd device = new PollFd { fd = stream is FileStream ? (int)((FileStream)stream).SafeFileHandle.DangerousGetHandle() : -1, events = 1 };
			while (count > 0)
			{
				try
				{
					if (stream != _stream) count = 0;
					else if (device.fd < 0 || poll(ref device, 1, 250) != 0) count = stream.Read(buffer, 0, buffer.Length);
					else continue;
				}
				catch (TimeoutException) { continue; }
				catch (Exception) { count = 0; }
				lock (_rx)
				{
					_rx.Append(TASTransactionClass.Latin1(buffer, count));
					Monitor.PulseAll(_rx);
				}
			}
			if (stream != _stream) return;
			closePort();
			if (portReset != null) portReset();
		}

		public string ReceivedStringBuffer { get { lock (_rx) return _rx.ToString(); } }
		public void ReceivedByteArrBuffer(ref byte[] aByteBuffer) { aByteBuffer = TASTransactionClass.Latin1(ReceivedStringBuffer); }
		public void ClearResponseArray() { lock (_rx) _rx.Length = 0; }

		private static Exception GPIBNotAvailable()
		{
			return new NotSupportedException("GPIB is not available: the TAS stand-in talks to the instrument over a remote socket or a serial port only.");
		}

		public void GPIBClose() { throw GPIBNotAvailable(); }
		public void GPIBInOutValidateTrans(ref TASTransaction transaction) { throw GPIBNotAvailable(); }
		public void RemoteEnable() { throw GPIBNotAvailable(); }
		public void Spoll(ref short spollval) { throw GPIBNotAvailable(); }
		public void GetTransact(ref TASTransaction transaction) { throw GPIBNotAvailable(); }

		private static Exception MonitorNotAvailable()
		{
			return new NotSupportedException("The TAS debug monitor is not part of the stand-in.");
		}

		public void DebugMonitorOn() { throw MonitorNotAvailable(); }
		public void DebugMonitorOff() { throw MonitorNotAvailable(); }
		public void DebugMonitorShow() { throw MonitorNotAvailable(); }
		public void DebugMonitorHide() { throw MonitorNotAvailable(); }
		public bool DebugMonitorVisible() { throw MonitorNotAvailable(); }
		public int DebugBuffSizeGet() { throw MonitorNotAvailable(); }
		public void DebugBuffSizeSet(ref int newSize) { throw MonitorNotAvailable(); }
		public string DebugBuffGet() { throw MonitorNotAvailable(); }
		public void DebugBuffClear() { throw MonitorNotAvailable(); }

		void TASInterface._VtblGap8() { }
	}
}
