using System;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using Miroria.TASCommunications;
using Xunit;

namespace SR5500.Tests.CS.TASComm
{
	public class TASInterfaceTests : IDisposable
	{
		private readonly TcpListener _listener = new TcpListener(IPAddress.Loopback, 0);
		private TcpClient _client;

		public TASInterfaceTests()
		{
			_listener.Start();
			new Thread(Shell) { IsBackground = true }.Start();
		}

		public void Dispose()
		{
			_listener.Stop();
			if (_client != null) _client.Close();
		}

		// Greets with the prompt, echoes what it is sent and, on CR, answers like the instrument:
		// CRLF, the reply, CRLF and the prompt. "hang" gets no answer; "bye" closes the connection.
		private void Shell()
		{
			_client = _listener.AcceptTcpClient();
			NetworkStream stream = _client.GetStream();
			Write(stream, "SR5500> ");
			byte[] buffer = new byte[256];
			string line = "";
			int count;
			while ((count = stream.Read(buffer, 0, buffer.Length)) > 0)
			{
				foreach (char c in Encoding.ASCII.GetString(buffer, 0, count))
				{
					if (c == '\r')
					{
						if (line == "bye") { _client.Close(); return; }
						if (line != "hang") Write(stream, "\r\n" + (line == "*idn?" ? "Maker,SR5500,1234,1.02.05" : "0,\"No error\"") + "\r\nSR5500> ");
						line = "";
					}
					else if (c != '\n')
					{
						line += c;
						Write(stream, c.ToString());
					}
				}
			}
		}

		private static void Write(NetworkStream stream, string text)
		{
			byte[] bytes = Encoding.ASCII.GetBytes(text);
			stream.Write(bytes, 0, bytes.Length);
		}

		private TASInterface Open()
		{
			TASInterface ifc = new TASInterface();
			ifc.commMode = CommModes.ccRemoteSocket;
			ifc.RemoteHostIpAddress = "127.0.0.1";
			ifc.RemotePortNumber = ((IPEndPoint)_listener.LocalEndpoint).Port.ToString();
			ifc.RespTerm = "SR5500>";
			ifc.RemoveExtraChar = true;
			ifc.openPort();
			return ifc;
		}

		[Fact]
		public void TransactReturnsTheReplyWithoutEchoAndPrompt()
		{
			TASInterface ifc = Open();
			TASTransaction trans = new TASTransaction();
			trans.RespTimeout = TimeoutValues.ccCmdResp;
			trans.cmd = ":SYST:CONF:ESYS YES";
			ifc.Transact(ref trans);
			trans.RespExpect = true;
			trans.cmd = "*idn?";
			ifc.Transact(ref trans);
			Assert.Equal("Maker,SR5500,1234,1.02.05", trans.resp);
			trans.cmd = "err?";
			ifc.Transact(ref trans);
			Assert.Equal("0,\"No error\"", trans.resp);
			ifc.closePort();
			Assert.False(ifc.IsPortOpen);
		}

		[Fact]
		public void ByteTransactionReturnsTheReplyBytes()
		{
			TASInterface ifc = Open();
			TASTransaction trans = new TASTransaction();
			byte[] command = Encoding.ASCII.GetBytes("*idn?");
			trans.SetByteArr(ref command);
			trans.IsCmdTypeString = false;
			trans.RespExpect = true;
			ifc.Transact(ref trans);
			byte[] reply = null;
			trans.GetByteArrResp(ref reply);
			Assert.Equal("Maker,SR5500,1234,1.02.05", Encoding.ASCII.GetString(reply));
			Assert.Equal(reply.Length, trans.ByteArrLen);
			ifc.closePort();
		}

		[Fact]
		public void MissingTerminatorTimesOut()
		{
			TASInterface ifc = Open();
			TASTransaction trans = new TASTransaction();
			trans.RespTimeout = (TimeoutValues)1;
			trans.RespExpect = true;
			trans.cmd = "hang";
			COMException e = Assert.Throws<COMException>(() => ifc.Transact(ref trans));
			Assert.Equal("Response terminator not received in timeout period.", e.Message);
			ifc.closePort();
		}

		[Fact]
		public void FarSideClosingResetsThePort()
		{
			TASInterface ifc = Open();
			ManualResetEvent reset = new ManualResetEvent(false);
			ifc.portReset += () => reset.Set();
			TASTransaction trans = new TASTransaction();
			trans.cmd = "bye";
			ifc.Transact(ref trans);
			Assert.True(reset.WaitOne(5000));
			Assert.False(ifc.IsPortOpen);
		}

		[Fact]
		public void GPIBIsNotAvailable()
		{
			TASInterface ifc = new TASInterface();
			ifc.commMode = CommModes.tasCommModeGPIBDirect;
			Assert.Contains("GPIB is not available", Assert.Throws<NotSupportedException>(() => ifc.openPort()).Message);
		}
	}
}
