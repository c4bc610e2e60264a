/*
 * Defines the exceptions the driver throws, each exposed to COM only through its matching
 * underscore interface, because ClassInterfaceType.None suppresses the automatic class interface.
 * MiroriaException is the base for most of them. PropOutOfRangeException derives from
 * ArgumentOutOfRangeException instead, so range failures carry ParamName and ActualValue. Several
 * constructors get their message from Module helpers, which turn an id, a range list or a list of
 * nested exceptions into text. Every constructor ends up writing the exception to Trace.
 * FeatureAbsentException and CommFailedException trace again after their MiroriaException base
 * has, so they appear there twice.
 */
using System;
using Miroria;
using System.Collections;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Xml.Schema;
using System.Diagnostics;
using Miroria.WirelessChEmulator.Framework;
 
namespace Miroria.WirelessChEmulator.Errors
{       
	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class MiroriaException: System.ApplicationException, _MiroriaException
	{
		/// <summary>
		/// Holds the code passed to the first constructor. Every other constructor sets 0, so 0
		/// also means that no code was given.
		/// </summary>
		private int InternalCode;

		
		/// <summary>
		/// EditorBrowsable Never and Browsable(false) hide these constructors from IntelliSense and
		/// property browsers; being internal, they can only be called from this assembly.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Never),
		 Browsable(false)]
		internal	MiroriaException(int code, string message): base(message)
		{
			InternalCode = code;
			// ToString runs on the object's runtime type, so a derived exception is traced under
			// its own class name and message.
			Trace.WriteLine(this.ToString());
		}

		[EditorBrowsable(EditorBrowsableState.Never),
		 Browsable(false)]
		internal MiroriaException(string message, System.Exception inner): base(message, inner)
		{
			InternalCode = 0;
			Trace.WriteLine(this.ToString());
		}

		[EditorBrowsable(EditorBrowsableState.Never),
		 Browsable(false)]
		internal	MiroriaException(string message): base(message)
		{
			InternalCode = 0;
			Trace.WriteLine(this.ToString());
		}

		[EditorBrowsable(EditorBrowsableState.Never),
		 Browsable(false)]
		internal	MiroriaException(): base("Miroria Application Exception")
		{
			InternalCode = 0;
			Trace.WriteLine(this.ToString());
		}
	}
	/////////////////////////////////////////////////////////////////////////////	

	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class FeatureAbsentException: MiroriaException, _FeatureAbsentException
	{
		/// <summary>
		/// Holds the id given to the int constructor; it is -1 when the exception was built from a
		/// name or with no argument.
		/// </summary>
		private int AbsentFeatureId;


		/// <summary>
		/// The message is whatever Module.GetFeatureAbsentName returns for s. No numeric id is
		/// known here, hence -1.
		/// </summary>
		internal FeatureAbsentException(string s): base(Module.GetFeatureAbsentName(s))
		{			
			AbsentFeatureId=-1;
			Trace.WriteLine(this.ToString());
		}
		
		internal FeatureAbsentException(int id): base(Module.GetFeatureAbsentName(id))
		{
			
			AbsentFeatureId=id;
			Trace.WriteLine(this.ToString());
		}
       
		internal	FeatureAbsentException(): base("Feature Absent")
		{
			AbsentFeatureId=-1;
			Trace.WriteLine(this.ToString());
		}
		

	}

	/////////////////////////////////////////////////////////////////////////////

	[
	  ClassInterface(ClassInterfaceType.None)
	]
	public class CommFailedException: MiroriaException, _CommFailedException
	{

		/// <summary>
		/// Holds the failure id from the int constructor; it is -1 for every other constructor.
		/// </summary>
		private int FailId;

		
		internal CommFailedException(string s, System.Exception inner): base(s, inner)
		{
			FailId=-1;
			Trace.WriteLine(this.ToString());
		}


		internal	CommFailedException(string s): base(s)
		{
			FailId=-1;
			Trace.WriteLine(this.ToString());
		}

   
		internal	CommFailedException(int id): base(Module.GetCommFailureName(id))
		{
			
			FailId=id;
			Trace.WriteLine(this.ToString());
		}


		internal	CommFailedException(): base("Communication Failed")
		{
			FailId=-1;
			Trace.WriteLine(this.ToString());
		}

	}


	/////////////////////////////////////////////////////////////////////////////
	
	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class PropOutOfRangeException: System.ArgumentOutOfRangeException, _PropOutOfRangeException
	{
		/// <summary>
		/// Holds the range pairs the value failed against, for the RangeArray property. The
		/// single-string constructor leaves it null.
		/// </summary>
		private ArrayList _rangeArray;


		/// <summary>
		/// ArgumentOutOfRangeException takes (paramName, actualValue, message), so message here
		/// becomes ParamName, name becomes ActualValue, and the text from Module.CreateValueMessage
		/// becomes Message. DoRangeCheck passes the RangeCheckType name, the value and its string
		/// form.
		/// </summary>
		internal PropOutOfRangeException(string message, object name, string value,
				RangeListContainer range):
			base(message, name, Module.CreateValueMessage(range,value))
		{
			_rangeArray = range.List;
			Trace.WriteLine(this.ToString());

		}

		/// <summary>
		/// The one-string ArgumentOutOfRangeException constructor treats its argument as the
		/// parameter name, so this text shows up as ParamName.
		/// </summary>
		internal PropOutOfRangeException(string message): base(message)
		{
			Trace.WriteLine(this.ToString());
		}


		/// <summary>
		/// "Unknown Property" likewise becomes ParamName, and RangeArray returns an empty list
		/// rather than null.
		/// </summary>
		internal	PropOutOfRangeException(): base("Unknown Property")
		{
			_rangeArray= new ArrayList();
			Trace.WriteLine(this.ToString());
		}


		/// <summary>
		/// Property for Value Attribute.
		/// </summary>
		public virtual ArrayList RangeArray
		{
			get { return _rangeArray; }
			
		}


	}
	
	/////////////////////////////////////////////////////////////////////////////

	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class ConfigFileException : MiroriaException, _ConfigFileException
	{

		/// <summary>
		/// Both this and _wrappedException are stored exactly as passed to the constructor, so
		/// either may be null.
		/// </summary>
		internal    ValidationEventArgs _validationArgs;

		internal    Exception _wrappedException;
		
		public virtual ValidationEventArgs ValidationArgs
		{
			get { return _validationArgs; }
			set { _validationArgs = value; }
		}


		public virtual Exception WrappedException
		{
			get { return _wrappedException; }
			set { _wrappedException = value; }
		}

   
		/// <summary>
		/// This constructor writes nothing to Trace itself; only the MiroriaException base does.
		/// The inner exception is kept in WrappedException and is not passed to the base as
		/// InnerException.
		/// </summary>
		internal	ConfigFileException(string message, ValidationEventArgs args, Exception e): 
			base(message)
		{
			ValidationArgs = args;
			WrappedException = e;

		}

	}
	/////////////////////////////////////////////////////////////////////////////
	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class InstrCmdException : MiroriaException, _InstrCmdException
	{
		/// <summary>
		/// Holds the collected exceptions; the message is built once from this list by
		/// Module.createInstrCmdExceptionMsg.
		/// </summary>
		internal    ArrayList _exceptions;
		
		/// <summary>
		/// Holds the received values, one Array per element, stored as given.
		/// </summary>
		internal    Array[] _receivedValues;
		
		public virtual ArrayList Exceptions
		{
			get { return _exceptions; }
			set { _exceptions = value; }
		}

		public virtual Array[] ReceivedValues
		{
			get { return _receivedValues; }
			set { _receivedValues = value; }
		}

		internal InstrCmdException(ArrayList exceptions, Array[] received):
			base(Module.createInstrCmdExceptionMsg(exceptions))
		{

			Exceptions = exceptions;
			ReceivedValues = received;

		}
	}

	[
          ClassInterface(ClassInterfaceType.None)
	]
	public class ConnectionException : MiroriaException, _ConnectionException
	{
		/// <summary>
		/// The same list feeds the message at construction, so assigning Exceptions later does not
		/// change Message.
		/// </summary>
		internal    ArrayList   _exceptions;

		
		public virtual ArrayList Exceptions
		{
			get { return _exceptions; }
			set { _exceptions = value; }
		}


		internal ConnectionException(ArrayList exceptions):
			base(Module.createConnectionExceptionMsg(exceptions))
		{
			Exceptions = exceptions;
		}

	}



}
