using System;

namespace Infragistics.Shared
{
	/// <summary>
	/// Returns a localized tab caption for the UltraPropertyPageAttribute class.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class ,AllowMultiple=true)]
	internal sealed class TabCaptionAttribute : UltraPropertyPageAttribute
	{
		/// <summary>
		/// Constructor for the TabCaptionAttribute class.
		/// </summary>
		/// <param name="tabCaption">This is the caption (or string resource id) that should be shown for the property page.</param>
		/// <param name="ultraPropControlType">The type of the shared control.</param>
		public TabCaptionAttribute(string tabCaption, System.Type ultraPropControlType)
			: base(tabCaption, ultraPropControlType) { }

		/// <summary>
		/// Constructor that accepts the shared control type as a string.
		/// </summary>
		/// <param name="tabCaption">This is the caption (or string resource id) that should be shown for the property page.</param>
		/// <param name="ultraPropControlType">The type of the shared control as a string.</param>
		public TabCaptionAttribute(string tabCaption, string ultraPropControlType)
			: base(tabCaption, ultraPropControlType) { }

		/// <summary>
		/// Localizes the tab caption for property pages that specify a string resource id.
		/// </summary>
		public override string TabCaption
		{
			// The base property holds the raw value passed to the constructor, treated here as a
			// resource key; every read goes back through LocalizedStrings, so the caption reflects
			// the current localized text rather than one captured when the attribute was built.
			// Both constructors store the caption the same way.
			get { return LocalizedStrings.GetLocalizedString(base.TabCaption); }
		}
	}
}
