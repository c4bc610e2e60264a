/*
 * Marks a class as licensed under a component name, which goes straight to the base license
 * attribute, and answers queries for the products it can be licensed with from one fixed static
 * table. No per-instance product state is kept, so every instance reports the same three entries.
 */
#region Using directives

using System;

using PTU	= Infragistics.Shared.UltraProductInfo;
using PRD	= Infragistics.Shared.UltraProductInfoBase;

#endregion

namespace Infragistics.Win.UltraWinStatusBar
{
	/// <summary>
	/// Class level attribute specifying the appropriate NetAdvantage license product for the associated component.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class)]
	internal sealed class ProductLicenseAttribute : Infragistics.Shared.UltraLicenseBaseAttribute
	{
		#region Private Vars		

		/// <summary>
		/// Edition value given to the first table entry; the other two entries use EditionAdvanced.
		/// </summary>
		private const byte EditionProfessional = 1;

		private const byte EditionAdvanced = 2;

		private const byte UnlimitedEditionNone = 0;

		/// <summary>
		/// Built once when the type is initialized and shared by all instances.
		/// </summary>
		private static PRD[]	_ultraProductInfos =
		new PRD []
		{
			new PTU(
				"UltraWinToolbars",
				"Infragistics.UltraWinToolbars.NET",
				"3701",
				new Guid("{44CDE099-C38C-4D95-9C60-8F735DFD41D6}"),
				true,
				EditionProfessional,
				UnlimitedEditionNone ),

			new PTU(
				"UltraWinSuite",
				"Infragistics.UltraWinSuite.NET",
				"8102",
				new Guid("{45D15D75-8828-4224-B4BB-15C6F3144D34}"),
				true,
				EditionAdvanced,
				UnlimitedEditionNone ),

			new PTU(
				"NetAdvantage Suite",
				"Infragistics.NET.Advantage",
				"8403",
				new Guid("{2353EDA0-6995-4113-807F-9EB2D7E31649}"),
				true,
				EditionAdvanced,
				UnlimitedEditionNone ),
		}; // UltraProductInfos

		#endregion // Private Variables

		#region Constructor

		internal ProductLicenseAttribute( string componentName ) 
			: base( componentName )
		{ 
		}
		#endregion Constructor

		#region GetLicensedWithProducts

		public override PRD[] GetLicensedWithProducts()
		{
			// Returns the same array instance on every call, so any change a caller makes to its
			// elements is seen by later callers.
			return ProductLicenseAttribute._ultraProductInfos;
		} // GetLicensedWithProducts()

		#endregion // GetLicensedWithProducts				
	}
}
