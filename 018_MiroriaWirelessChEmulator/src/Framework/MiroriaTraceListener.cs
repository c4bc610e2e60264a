using System;
using System.IO;
using System.Diagnostics;
using System.Runtime.InteropServices ;


namespace Miroria.WirelessChEmulator.Framework
{
	/// <summary>
	/// Summary description for MiroriaTraceListener.
	/// </summary>
	
	[
	 ClassInterface(ClassInterfaceType.None)
	]
	public partial class MiroriaTraceListener : TextWriterTraceListener,
                                               _MiroriaTraceListener
	{
		/// <summary>
		/// Set up by _init, as are the other fields and DbgLogSwitch.
		/// </summary>
		private UInt32      _dbgLogIndex;
		private bool        _reportTime;
		private bool        _reportToConsole;
		
		public TraceSwitch DbgLogSwitch;

		/// <summary>
		/// Each constructor hands its target to the matching TextWriterTraceListener constructor
		/// and then calls _init with the same level.
		/// </summary>
		public MiroriaTraceListener(
                                string    name, 
                                TextWriter writer,
                                TraceLevel level
                                ) : 
		base(writer, name)
		{
			_init(level);
		}

		public MiroriaTraceListener(
                                string    name, 
                                Stream    stream,
                                TraceLevel level
                                ) : 
		base(stream, name)
		{
			_init(level);
		}
		
		/// <summary>
		/// The base class takes writerFileName as a file path to write to.
		/// </summary>
		public MiroriaTraceListener(
                                string    name,
                                string    writerFileName,
                                TraceLevel level
			            ) : 
		base(writerFileName, name)
		{
			_init(level);
		}
	}
}
