// Stand-in for the TAS communications COM server's transaction coclass (Mono has no COM):
// a managed transaction that TASInterfaceClass.Transact carries out.
using System.Text;

namespace Miroria.TASCommunications
{
	public class TASTransactionClass : _TASTransaction, TASTransaction
	{
		private byte[] _byteCmd = new byte[0];
		private byte[] _byteResp = new byte[0];

		public string cmd { get; set; } = "";
		public string resp { get; internal set; } = "";
		public bool RespExpect { get; set; }
		/// <summary>Seconds TASInterface.Transact waits for the response terminator.</summary>
		public TimeoutValues RespTimeout { get; set; } = TimeoutValues.tasShort;
		/// <summary>True sends cmd; false sends the bytes given by SetByteArr/set_ByteCmd.</summary>
		public bool IsCmdTypeString { get; set; } = true;
		public bool InComm { get; internal set; }

		public void set_ByteCmd(ref byte[] value) { SetByteArr(ref value); }
		public void SetByteArr(ref byte[] vNewValue) { _byteCmd = (byte[])vNewValue.Clone(); }
		public void GetByteArr(ref byte[] byteCmdArr) { byteCmdArr = (byte[])_byteCmd.Clone(); }
		public void GetByteArrResp(ref byte[] aByteArrResp) { aByteArrResp = (byte[])_byteResp.Clone(); }
		public string ByteArrToString { get { return Latin1(_byteCmd); } }
		public string ByteArrRespStrVal { get { return Latin1(_byteResp); } }
		public short ByteArrLen { get { return (short)_byteResp.Length; } }

		/// <summary>The bytes to send: cmd, or the byte command.</summary>
		internal byte[] Request { get { return IsCmdTypeString ? Latin1(cmd ?? "") : _byteCmd; } }

		/// <summary>Stores a reply (one char per byte) as resp and as the byte response.</summary>
		internal void SetResponse(string reply)
		{
			resp = reply;
			_byteResp = Latin1(reply);
		}

		internal static string Latin1(byte[] bytes) { return Latin1(bytes, bytes.Length); }
		internal static string Latin1(byte[] bytes, int count) { return Encoding.GetEncoding(28591).GetString(bytes, 0, count); }
		internal static byte[] Latin1(string text) { return Encoding.GetEncoding(28591).GetBytes(text); }
	}
}
