/*
 * Event data naming a parameter, its value, and the fader, channel and path numbers it applies to,
 * together with a message. Only this assembly can create it, because the constructor is internal.
 * Every property has a public setter, so handlers can change the values they receive. ToString
 * returns Message alone, so a null message gives a null string.
 */
using System;
using System.Runtime.InteropServices;
using Miroria.WirelessChEmulator.Errors;

namespace Miroria.WirelessChEmulator.Framework
{
	/// <summary>
	/// Summary description for CoupledParamEventArgs.
	/// </summary>
	[
	 ClassInterface(ClassInterfaceType.None)
	]
	public class CoupledParamEventArgs : EventArgs, _CoupledParamEventArgs
	{
		internal string _message;
		internal string _parameter;
		internal Int32 _faderNum;
		internal Int32 _channelNum;
		internal Int32 _pathNum;
		internal	object _value;

		public virtual string Message
		{
			get { return _message; }
			set { _message = value; }
		}
		public virtual string Parameter
		{
			get { return _parameter; }
			set { _parameter = value; }
		}
		public virtual Int32 FaderNum
		{
			get { return _faderNum; }
			set { _faderNum = value; }
		}
		public virtual Int32 ChannelNum
		{
			get { return _channelNum; }
			set { _channelNum = value; }
		}
		public virtual Int32 PathNum
		{
			get { return _pathNum; }
			set { _pathNum = value; }
		}

		public virtual object Value
		{
			get { return _value; }
			set { _value = value; }
		}

		/// <summary>
		/// All arguments are stored as given, with no checks on the numbers.
		/// </summary>
		internal CoupledParamEventArgs(string message, string parameter, object value, Int32 faderNum, Int32 channelNum, Int32 pathNum)
		{
			_message = message;
			_parameter = parameter;
			_value = value;
			_faderNum = faderNum;
			_channelNum = channelNum;
			_pathNum = pathNum;
		}

		public override string ToString()
		{
			return Message;
		}
	}
}
