/*
 * Declares a formatter that turns a tagged value of a known type into text.
 */
namespace SysaVo.ChartFX.Base
{
	using System;

	internal interface IValueFormatter
	{
		/// <summary>
		/// Because info is passed by ref, an implementation can change or replace the caller's
		/// value.
		/// </summary>
		string FormatValue(Type knownType, string tag, ref Capabilities info);
	}
}
