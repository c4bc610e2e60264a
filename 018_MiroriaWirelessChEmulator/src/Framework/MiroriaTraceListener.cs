/*
 * A trace listener that numbers each line written through WriteLine, can stamp it with the local
 * time, and can echo it to the console, flushing the underlying writer after every line. The three
 * constructors differ only in where the base TextWriterTraceListener writes (a writer, a stream or
 * a file). All of them finish in _init, which builds DbgLogSwitch from the listener name and the
 * level given. Only WriteLine(string) is overridden, so Write calls reach the base unnumbered.
 */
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
		/// Counts the lines written. As a UInt32 it wraps back to 0 after 4294967295 unless built
		/// with overflow checking.
		/// </summary>
		private UInt32      _dbgLogIndex;
		private bool        _reportTime;
		private bool        _reportToConsole;
		
		public TraceSwitch DbgLogSwitch;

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
		
		public MiroriaTraceListener(
                                string    name,
                                string    writerFileName,
                                TraceLevel level
			            ) : 
		base(writerFileName, name)
		{
			_init(level);
		}

		/// <summary>
		/// The level is kept in DbgLogSwitch; lines are numbered from 1.
		/// </summary>
		private void _init(TraceLevel level)
		{
			// The base constructor has already set Name here. Setting Level afterwards fixes the
			// switch to the level passed in, rather than any configured one.
			DbgLogSwitch = new TraceSwitch(Name, Name);
			DbgLogSwitch.Level = level;
			_dbgLogIndex = 0;
			_reportTime = false;
			_reportToConsole = false;
		}

		public bool ReportTime
		{
			[return: MarshalAs(UnmanagedType.VariantBool)]
			get { return _reportTime; }
			[param: MarshalAs(UnmanagedType.VariantBool)]
			set { _reportTime = value; }
		}

		public bool ReportToConsole
		{
			[return: MarshalAs(UnmanagedType.VariantBool)]
			get { return _reportToConsole; }
			[param: MarshalAs(UnmanagedType.VariantBool)]
			set { _reportToConsole = value; }
		}

		/// <summary>
		/// Each line gets its number and, with ReportTime, the time; with ReportToConsole it is
		/// written to the console too.
		/// </summary>
		public override void WriteLine(string message)
		{
			_dbgLogIndex++;
			// For example, the third line with ReportTime on reads "3: 14:05:09.123 message"; with
			// it off, it reads "3: message".
			string line = _dbgLogIndex + ": " + (_reportTime ? DateTime.Now.ToString("HH:mm:ss.fff") + " " : "") + message;
			base.WriteLine(line);
			// Flushing every line keeps the output complete up to the last line if the process
			// ends abruptly.
			Flush();
			if (_reportToConsole) Console.WriteLine(line);
		}
	}
}
