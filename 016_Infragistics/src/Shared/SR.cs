namespace Infragistics.Shared
{
    using System;
    using System.ComponentModel;
    using System.Globalization;
    using System.Reflection;
    using System.Resources;

    /// <summary>
    /// Wrapper class for the static string resource methods
    /// that helps decouple the code from the resource files.
    /// </summary>
    /// <remarks>
    /// <p class="body">
    /// This class wraps the static <see cref="GetString(string)"/> method
    /// that helps decouple the control's source code from 
    /// the resource files.</p>
    /// <seealso cref="GetString(string)"/>
    /// <seealso cref="GetFormattedString(string,object[])"/>
    /// <seealso cref="GetStringForCulture(CultureInfo,string)"/>
    /// <seealso cref="GetFormattedStringForCulture(CultureInfo,string,object[])"/>
    /// </remarks>
    internal sealed class StringResources
    {		
		private StringResources() 
		{
		    // This base name must match the embedded strings resource of this assembly. The
		    // manager is loaded from the assembly that contains this type.
		    string baseName = "Infragistics.Win.UltraWinStatusBar.strings" ;
		    m_resources = new ResourceManager( baseName, this.GetType().Assembly );
		}

		private static StringResources GetLoader()
		{
			// The loader is created once. The null check is repeated inside the lock so that two
			// threads racing past the first check build only one instance.
			if ( m_loader == null )
			{
				System.Type type = typeof (StringResources);

				System.Threading.Monitor.Enter( type );

				try
				{
					if ( m_loader == null )
						m_loader = new StringResources();
				}
				finally
				{
					System.Threading.Monitor.Exit( type );
				}
			}
			return m_loader;
		}

		#region GetString Methods

		/// <summary>
		/// Returns the localized string associated with the specified resource string name.
		/// </summary>
		/// <param name="name">The name of the string resource to return.</param>
		/// <returns>The string resource with the specified name.</returns>
        public static string GetString(
			string name )
		{
			// A null culture lets the ResourceManager use the current UI culture.
			return StringResources.GetStringForCulture( null, name );
		}

		/// <summary>
		/// Returns the localized string associated with the specified resource format string name.
		/// </summary>
		/// <param name="name">The name of the format string resource to return.</param>
		/// <param name="args">An array of objects to format</param>
		/// <returns>The string resource with the specified name after formatting has been applied.</returns>
		public static string GetFormattedString(
			string name,
			params object[] args )
		{
			return StringResources.GetFormattedStringForCulture( null, name, args );
		}

		/// <summary>
		/// Returns the localized string associated with the specified resource string name.
		/// </summary>
		/// <param name="culture">The culture for which the resources are localized.</param>
		/// <param name="name">The name of the string resource to return.</param>
		/// <returns>The string resource with the specified name.</returns>
		public static string GetStringForCulture(
			CultureInfo culture,
			string name )
		{
			// Passing null arguments means no string.Format call, so braces in the resource text
			// are returned as they are.
			return StringResources.GetFormattedStringForCulture( culture, name, null );
		}

		/// <summary>
		/// Returns the localized string associated with the specified resource format string name.
		/// </summary>
		/// <param name="culture">The culture for which the resources are localized.</param>
		/// <param name="name">The name of the format string resource to return.</param>
		/// <param name="args">An array of objects to format</param>
		/// <returns>The string resource with the specified name after formatting has been applied.</returns>
		public static string GetFormattedStringForCulture(
			CultureInfo culture,
			string name,
			params object[] args )
		{
			return StringResources.GetStringInternal(true, culture, name, args );
		}

		/// <summary>
		/// Returns the string associated with the specified resource string name without applying customizations.
		/// </summary>
		/// <param name="name">The name of the string resource to return.</param>
		/// <returns>The string resource with the specified name.</returns>
		public static string GetLocalizedString(
			string name )
		{
			// This skips the runtime customizer. The Localized* attributes use this path to read
			// the stored resource text.
			return StringResources.GetLocalizedStringForCulture( null, name );
		}

		/// <summary>
		/// Returns the string associated with the specified resource format string name without applying customizations.
		/// </summary>
		/// <param name="name">The name of the format string resource to return.</param>
		/// <param name="args">An array of objects to format</param>
		/// <returns>The string resource with the specified name after formatting has been applied.</returns>
		public static string GetFormattedLocalizedString(
			string name,
			params object[] args )
		{
			return StringResources.GetFormattedLocalizedStringForCulture( null, name, args );
		}

		/// <summary>
		/// Returns the string associated with the specified resource string name without applying customizations.
		/// </summary>
		/// <param name="culture">The culture for which the resources are localized.</param>
		/// <param name="name">The name of the string resource to return.</param>
		/// <returns>The string resource with the specified name.</returns>
		public static string GetLocalizedStringForCulture(
			CultureInfo culture,
			string name )
		{
			return StringResources.GetFormattedLocalizedStringForCulture( culture, name, null );
		}

		/// <summary>
		/// Returns the string associated with the specified resource format string name without applying customizations.
		/// </summary>
		/// <param name="culture">The culture for which the resources are localized.</param>
		/// <param name="name">The name of the format string resource to return.</param>
		/// <param name="args">An array of objects to format</param>
		/// <returns>The string resource with the specified name after formatting has been applied.</returns>
		public static string GetFormattedLocalizedStringForCulture(
			CultureInfo culture,
			string name,
			params object[] args )
		{
			return StringResources.GetStringInternal(false, culture, name, args );
		}

		private static string GetStringInternal(
			bool applyCustomization, 
			CultureInfo culture,
			string name,
			params object[] args )
		{
            // Check if the user has registered a string 
            // for the current resource.
            string resourceString = null;
            
			// Customized strings take priority. A null result from the customizer falls through to
			// the embedded resource.
			if ( applyCustomization ) 
                resourceString = ResourceCustomizerHolder.SharedCustomizer.GetCustomizedString(name);

            // If not, get the internal (default) string
            // from the resource manager.
            if (resourceString == null)
			{
				StringResources resourcesLoader = StringResources.GetLoader();
				if ( resourcesLoader == null ) 
					return null;
			
				// This returns null when the name is not present in the resources.
				resourceString = resourcesLoader.m_resources.GetString( name, culture );
			}

            // If there are arguments, apply them to the message 
            // text using the string.Format method.
            if (args != null && args.Length > 0)
                resourceString = string.Format(resourceString, args);

            return resourceString;
		}
		#endregion //GetString Methods	

		#region GetObject Methods	
		/// <summary>
		/// Returns the object associated with the specified resource name.
		/// </summary>
		/// <param name="name">The name of the object resource to return.</param>
		/// <returns>The object resource with the specified name.</returns>
		public static object GetObject( string name )
		{
			return StringResources.GetObjectForCulture( null, name );
		}

		/// <summary>
		/// Returns the object associated with the specified resource name.
		/// </summary>
		/// <param name="culture">The culture for which the resources are localized.</param>
		/// <param name="name">The name of the object resource to return.</param>
		/// <returns>The object resource with the specified name.</returns>
		public static object GetObjectForCulture(
			CultureInfo culture,
			string name )
		{
			StringResources sr = StringResources.GetLoader();

			if ( sr == null )
				return null;

			// This uses the same ResourceManager as the string lookups, but no customization step
			// is applied.
			return sr.m_resources.GetObject( name, culture );
		}
		#endregion //GetObject Methods

		#region Data
		private static StringResources m_loader = null;

		private ResourceManager m_resources = null; 
		#endregion //Data
	}


	/// <summary>
	/// Category attribute whose text is loaded from the assembly's resources.
	/// </summary>
	[AttributeUsage(AttributeTargets.All, AllowMultiple = false, Inherited = true)]
	internal sealed class LocalizedCategoryAttribute : CategoryAttribute
	{
		public LocalizedCategoryAttribute(string category) : base(category) {}
			
		/// <summary>
		/// The category text passed to the attribute is used as a resource name, and its localized
		/// text is what is shown.
		/// </summary>
		protected override string GetLocalizedString(string value) 
		{ 			
			return StringResources.GetLocalizedString(value);
		}
	}

	/// <summary>
	/// Treats the description passed to the constructor as a resource name and swaps in the
	/// localized text on first read.
	/// </summary>
	[AttributeUsage(AttributeTargets.All, AllowMultiple = false, Inherited = true)]
	internal sealed class LocalizedDescriptionAttribute : DescriptionAttribute
	{
		private bool _replaced = false;
		public LocalizedDescriptionAttribute(string description): base(description) {}

		public override string Description 
		{
			get
			{
				// The resource is looked up only once; after that, the replaced text is returned
				// directly.
				if(!_replaced)
				{
					_replaced = true;					
					DescriptionValue = StringResources.GetLocalizedString(base.Description);
				}
					
				return base.Description;
			}
		}		
	}

	/// <summary>
	/// Localized version of the PropertyPageAttribute.
	/// </summary>
	/// <remarks>
	/// <p class="body">Refer to the <see cref="UltraPropertyPageAttribute"/> for an explanation
	/// of the purpose of this attribute.</p>
	/// </remarks>
	[ AttributeUsage( AttributeTargets.Class, AllowMultiple = true )]
	internal sealed class LocalizedPropertyPageAttribute : UltraPropertyPageAttribute
	{
		/// <summary>Initializes a new instance of the <see cref="UltraPropertyPageAttribute" /> class.</summary>
		/// <param name="tabCaption">The caption for the tab used to display the myPropertyPage control in the configuration dialog.</param>
		/// <param name="ultraPropControlType">The type of UltraPropertyPage-derived class that should be used to manage the page<p autoUpgrade="true"><b>NOTE:</b> The type must support being instantiated via a public default constructor because at run-time the framework will attempt to create an instance of the type specified via reflection.</p></param>
		public LocalizedPropertyPageAttribute( string tabCaption, Type ultraPropControlType ) 
			: base(tabCaption, ultraPropControlType)
		{
		}

		/// <summary>Initializes a new instance of the <see cref="UltraPropertyPageAttribute" /> class.</summary>
		/// <param name="tabCaption">The caption for the tab used to display the myPropertyPage control in the configuration dialog.</param>
		/// <param name="ultraPropControlType">Assembly-qualified name of the type of UltraPropertyPage-derived class that should be used to manage the page<p autoUpgrade="true"><b>NOTE:</b> The type must support being instantiated via a public default constructor because at run-time the framework will attempt to create an instance of the type specified via reflection.</p></param>
		public LocalizedPropertyPageAttribute( string tabCaption, string ultraPropControlType ) 
			: base(tabCaption, ultraPropControlType)
		{
		}
		
		/// <summary>Caption for the tab in which the page is to be shown in the configuration dialog.</summary>
		public override string TabCaption
		{
			get
			{
				// The caption is used as a resource name and looked up again on every read,
				// without caching.
				return StringResources.GetLocalizedString( base.TabCaption );
			}
		}
	}
}
