using System;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Win.UltraWinDock;


namespace Infragistics.Shared
{
	/// <summary>
	/// Used to specify the additional UltraPropertyPages that can be associated with
	/// a specified UltraControl.
	/// </summary>
	[AttributeUsage(AttributeTargets.Class, AllowMultiple=true)] 
	internal sealed class PropertyPageTabAttribute : UltraPropertyPageAttribute
	{
		#region Constructor
		/// <summary>
		/// Initializes a new <see cref="PropertyPageTabAttribute"/> class.
		/// </summary>
		/// <param name="tabCaption">The page tab caption.</param>
		/// <param name="ultraPropControlType">An UltraControl-derived control type.</param>
		public PropertyPageTabAttribute( string tabCaption, Type ultraPropControlType ) : base( tabCaption, ultraPropControlType )
		{
		}

		/// <summary>
		/// Initializes a new <see cref="PropertyPageTabAttribute"/> class.
		/// </summary>
		/// <param name="tabCaption">The page tab caption.</param>
		/// <param name="ultraPropControlType">The name of an UltraControl-derived control type.</param>
		public PropertyPageTabAttribute( string tabCaption, string ultraPropControlType ) : base( tabCaption, ultraPropControlType )
		{
		}
		#endregion Constructor

		#region TabCaption
		/// <summary>
		/// Gets a localized string for the tab caption.
		/// </summary>
		public override string TabCaption
		{
			// The stored caption acts as a resource key: the base value is passed through the
			// lookup on every read, so the tab shows the string for the current UI language. Code
			// that needs the raw key must read it through the base class, because this override
			// never returns the unlocalized value.
			get	{ return ResourceStringLookup.GetLocalizedString( base.TabCaption ); }
		}
		#endregion TabCaption
	}
}
