using System;
using System.IO;
using System.Diagnostics;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Framework;

namespace Miroria.Communication
{
	/// <summary>
	/// Trace listener for the communication log: the same numbered, optionally timed lines as
	/// the driver's MiroriaTraceListener.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class MiroriaIOTraceListener : MiroriaTraceListener, _MiroriaIOTraceListener
	{
		public MiroriaIOTraceListener(string name, TextWriter writer, TraceLevel level)
			: base(name, writer, level)
		{
		}

		public MiroriaIOTraceListener(string name, Stream stream, TraceLevel level)
			: base(name, stream, level)
		{
		}

		public MiroriaIOTraceListener(string name, string writerFileName, TraceLevel level)
			: base(name, writerFileName, level)
		{
		}
	}

	/// <summary>
	/// One line of communication trace: what was sent or received.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class CommTraceEventArgs : EventArgs, _CommTraceEventArgs
	{
		internal string _message;

		public CommTraceEventArgs(string message)
		{
			_message = message;
		}

		public virtual string Message
		{
			get { return _message; }
			set { _message = value; }
		}

		public override string ToString()
		{
			return Message;
		}
	}
}
