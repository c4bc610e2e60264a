/*
 * Licensing attribute for list bar component classes that reports the product bundles the
 * component is licensed with, from a list built once when the type is first used.
 */
using System;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinListBar
{
	[AttributeUsage(AttributeTargets.Class)]
	internal sealed class ListBarLicenseAttribute : UltraLicenseBaseAttribute
	{
		private static UltraProductInfoBase[] 	UltraProducts;

		internal ListBarLicenseAttribute(string componentName) : base( componentName )
		{
		}

		/// <summary>
		/// Return an array containing all the licensed products that the component
		/// is distributed as.
		/// </summary>
		public override UltraProductInfoBase[] GetLicensedWithProducts()
		{
			// Every call returns the same array instance built by the static constructor.
			return UltraProducts;
		}

		/// <summary>
		/// Runs once before first use, filling the shared array with two product entries.
		/// </summary>
		static ListBarLicenseAttribute()
		{
			UltraProducts = new UltraProductInfoBase[] {
												new UltraProductInfo ( "UltraWinSuite",						"Infragistics.UltraWinSuite.NET", 	"8101", new System.Guid("{45D15D75-8828-4224-B4BB-15C6F3144D34}"), true, (byte)1, (byte)0 ),
												new UltraProductInfo ( "NetAdvantage Suite",				"Infragistics.NET.Advantage", 		"8401", new System.Guid("{2353EDA0-6995-4113-807F-9EB2D7E31649}"), true, (byte)1, (byte)0 )
											};
		}
	}
}
