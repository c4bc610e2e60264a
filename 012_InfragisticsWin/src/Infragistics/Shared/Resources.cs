using System;
using System.Resources;
using System.ComponentModel;
using System.Globalization;
using System.Threading;

namespace Infragistics.Shared
{
#region ResourceStringLookup class

	/// <summary>
	/// Strongly typed resource class that looks up the string and object resources
	/// of this assembly. String lookups may be overridden through the shared
	/// resource customizer.
	/// </summary>
	internal sealed class ResourceStringLookup
	{
		private ResourceManager m_resources = null;

		private ResourceStringLookup()
		{
			// The base name must match the embedded resource name in this assembly, or lookups
			// will find nothing.
			string resName = "Infragistics.Win.UltraWinDock.strings";

			this.m_resources = new ResourceManager( resName, this.GetType().Assembly );
		}

		/// <summary>
		/// Returns a ResourceStringLookup object -- checks to see if the shared
		/// instance exists, creating a new instance if necessary,
		/// and returns the shared intance.
		/// </summary>
		/// <returns>a reference to the shared ResourceStringLookup object</returns>
		private static ResourceStringLookup GetInstance( )
		{
			// Double-checked locking: the unlocked test skips the lock once created, and the
			// locked test stops two threads both constructing.
			if ( ResourceStringLookup.sharedObj == null )
			{
				Type type = typeof( ResourceStringLookup );

				Monitor.Enter(type);

				try
				{
					if ( ResourceStringLookup.sharedObj == null )
					{
						ResourceStringLookup.sharedObj = new ResourceStringLookup();
					}
				}
				finally
				{
					Monitor.Exit(type);
				}
			}

			return ResourceStringLookup.sharedObj;
		}

		/// <summary>
		/// Returns the string associated with the resource key specified.
		/// </summary>
		/// <param name="name">the string id of the resource</param>
		/// <returns>string</returns>
		public static string GetString( string name )
		{
			return ResourceStringLookup.GetStringForCulture( null, name );
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for any additional formatting to be applied to that string.
		/// </summary>
		/// <param name="name">the string id of the resopurce</param>
		/// <param name="args">Array of arguments used for fomatting</param>
		/// <returns>string</returns>
		public static string GetFormattedString( string name, params object [] args )
		{
			return ResourceStringLookup.GetFormattedStringForCulture( null, name, args );
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for the culture being specified that should return the
		/// specific culture's value.
		/// </summary>
		/// <param name="culture">the CultureInfo instance for the resource</param>
		/// <param name="name">the string id of the resource</param>
		/// <returns>string</returns>
		public static string GetStringForCulture( CultureInfo culture, string name )
		{
			return GetFormattedStringForCulture( culture, name, null );
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for the culture being specified that should return the
		/// specific culture's value.
		/// </summary>
		/// <param name="culture">the CultureInfo instance for the resource</param>
		/// <param name="name">the string id of the resource</param>
		/// <param name="args">Array of arguments used for fomatting</param>
		/// <returns>string</returns>
		public static string GetFormattedStringForCulture( CultureInfo culture, string name, params object [] args )
		{
			return ResourceStringLookup.Get( true, culture, name, args );
		}




		private static string Get( bool allowOverride, CultureInfo culture, string name, params object [] args )
		{
			string s = null;

			// Customized strings take precedence; only the localized variants pass false and skip
			// them.
			if ( allowOverride )
				s = ResourceHolder.SharedCustomizer.GetCustomizedString( name );

			if ( null == s )
			{
				ResourceStringLookup instance = GetInstance();
				// GetInstance always returns an instance, so this null return is never reached.
				if ( instance == null )
					return null;

				// A null culture makes ResourceManager use the current UI culture; a missing key
				// yields null.
				s = instance.m_resources.GetString(name, culture);
			}

			// Formatting runs only with a non-empty argument list, so braces in plain strings are
			// left untouched.
			if ( null != args && args.Length > 0 )
				s = string.Format(s, args);

			return s;
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// without applying any customization.
		/// </summary>
		/// <param name="name">the string id of the resopurce</param>
		/// <returns>string</returns>
		public static string GetLocalizedString( string name )
		{
			return ResourceStringLookup.GetLocalizedStringForCulture( null, name );
		}
	
		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for any additional formatting to be applied to that string.
		/// </summary>
		/// <param name="name">the string id of the resopurce</param>
		/// <param name="args">Array of arguments used for fomatting</param>
		/// <returns>string</returns>
		public static string GetLocalizedFormattedString( string name, params object [] args )
		{
			return ResourceStringLookup.GetLocalizedFormattedStringForCulture( null, name, args );
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for the culture being specified that should return the
		/// specific culture's value.
		/// </summary>
		/// <param name="culture">the CultureInfo instance for the resource</param>
		/// <param name="name">the string id of the resource</param>
		/// <returns>string</returns>
		public static string GetLocalizedStringForCulture( CultureInfo culture, string name )
		{
			return GetLocalizedFormattedStringForCulture( culture, name, null );
		}

		/// <summary>
		/// Returns the string associated with the resource key specified
		/// allowing for the culture being specified that should return the
		/// specific culture's value.
		/// </summary>
		/// <param name="culture">the CultureInfo instance for the resource</param>
		/// <param name="name">the string id of the resource</param>
		/// <param name="args">Array of arguments used for fomatting</param>
		/// <returns>string</returns>
		public static string GetLocalizedFormattedStringForCulture( CultureInfo culture, string name, params object [] args )
		{
			return ResourceStringLookup.Get(false, culture, name, args );
		}

		/// <summary>
		/// Returns the object associated with the resource key specified.
		/// </summary>
		/// <param name="name">the string id of the resource</param>
		/// <returns>object</returns>
		public static object GetObject( string name )
		{
			return ResourceStringLookup.GetObjectForCulture( null, name );
		}
		/// <summary>
		/// Returns the object associated with the resource key specified
		/// allowing for the culture being specified that should return the
		/// specific culture's value.
		/// </summary>
		/// <param name="culture">the CultureInfo instance for the resource</param>
		/// <param name="name">the string id of the resource</param>
		/// <returns>object</returns>
		public static object GetObjectForCulture( CultureInfo culture, string name )
		{
			ResourceStringLookup instance = GetInstance();

			if ( instance == null )
				return null;

				
			// Object lookups never consult the customizer.
			return instance.m_resources.GetObject(name, culture);

		}
		
		// Shared instance of the resource lookup
		//
		private static ResourceStringLookup sharedObj = null;
}

#endregion

	/// <summary>
	/// Override CategoryAttribute to provide localized support.
	/// The category string passed to the constructor is used as a key into the
	/// string table to return the localized CategoryAttribute value.
	/// </summary>
	[AttributeUsageAttribute(AttributeTargets.All)]
	internal sealed class CategoryLocalizedAttribute : CategoryAttribute
	{
		/// <summary>
		/// Initializes a new instance of the CategoryLocalizedAttribute
		/// </summary>
		/// <param name="category">The localize value of the attribute value.</param>
		public CategoryLocalizedAttribute(string category) : base( category ) {}

		/// <summary>
		/// Retrieves the localized strings in the string table
		/// based upon the value of the attribute (as passed in
		/// through the constructor).
		/// </summary>
		/// <param name="value">The original attribute value to localize.</param>
		/// <returns>The localized attribute value.</returns>
		protected override String GetLocalizedString(String value)
		{
			// Uses the uncustomized lookup, so category names always come from resources.
			return ResourceStringLookup.GetLocalizedString( value );
		}

	} // End class CategoryLocalizedAttribute


	/// <summary>
	/// Override DescriptionAttribute to provide localized support.
	/// The description string passed to the constructor is used as a key into the
	/// string table to return the localized DescriptionAttribute value.
	/// </summary>
	[AttributeUsageAttribute(AttributeTargets.All)]
	internal sealed class DescriptionLocalizedAttribute : DescriptionAttribute
	{
		/// <summary>
		/// Initializes a new instance of the DescriptionLocalizedAttribute using the localized string
		/// value in the Description property.
		/// </summary>
		/// <param name="description">The localize value of the attribute value.</param>
		public DescriptionLocalizedAttribute(string description) : base( description ) {}

		private bool replaced = false;

		/// <summary>
		/// Provides a read-only localized string for MemberDescriptor.Description.
		/// </summary>
		/// <returns>
		/// The text specified by the Description property.
		/// </returns>
		public override string Description
		{
			get
			{
				// The key is swapped for its localized text only once; later reads return the
				// cached value.
				if ( !this.replaced )
				{
					this.replaced = true;
					// The base value is the key passed to the constructor; a missing resource
					// makes the description null.
					this.DescriptionValue = ResourceStringLookup.GetLocalizedString( base.Description );
					
				}
				
				return base.Description;
			}
		}

	} // End class DescriptionLocalizedAttribute


}
