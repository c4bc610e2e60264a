/*
 * Resolves display strings and objects from the resource set embedded in this assembly, through
 * one lazily created ResourceManager shared by all callers. Every string overload funnels into the
 * private GetString. The Get and GetFormatted families first ask the assembly-wide customizer for
 * an override, while the GetLocalized family skips it and reads the resources directly. A null
 * culture is passed through, so the ResourceManager falls back to the current UI culture, and
 * formatting happens only when arguments are given.
 */
namespace Infragistics.Shared
{
	using System.Globalization;
	using System.Resources;
	
	internal sealed class LocalizedStrings 
	{
		private static LocalizedStrings		loader		= null;
		private ResourceManager			resources	= null;
		
		private LocalizedStrings()
		{
			const string assemblyName = "Infragistics.Win.UltraWinListBar.strings";
			this.resources = new ResourceManager(assemblyName, this.GetType().Assembly);
		}
    

		/// <summary>
		/// Double-checked locking: the inner null test stops two threads that both saw null from
		/// each building a manager, and once the field is set later calls skip the lock.
		/// </summary>
		private static LocalizedStrings InternalGetLoader()
		{
			if (LocalizedStrings.loader == null)
			{
				lock(typeof(LocalizedStrings))
				{
					if (LocalizedStrings.loader == null)
					{
						LocalizedStrings.loader = new LocalizedStrings();
					}
				}
			}
			return LocalizedStrings.loader;
		}
		public static string GetString(string name)
		{
			return LocalizedStrings.GetStringForCulture(null, name);
		}
		
		public static string GetFormatted(string name, params object[] args)
		{
			return LocalizedStrings.GetFormattedForCulture(null, name, args);
		}
		public static string GetStringForCulture(CultureInfo culture, string name)
		{
			return LocalizedStrings.GetFormattedForCulture(culture, name, null);
		}
		
		public static string GetFormattedForCulture(CultureInfo culture, string name, params object[] args)
		{
			return LocalizedStrings.GetString(true, culture, name, args);
		}

		/// <summary>
		/// Example: GetFormatted("K", 5) asks the customizer for "K"; if that returns null the
		/// resource value is used, then string.Format fills {0} with 5. With null or empty args the
		/// text is returned as-is, so literal braces in it survive.
		/// </summary>
		private static string GetString(bool useOverrides, CultureInfo culture, string name, params object[] args)
		{
			string			localized = null;
			
			if(useOverrides)
			{
				localized = ResourceCustomizerHolder.Customizer.GetCustomizedString(name);
			}

			if (null == localized)
			{
				LocalizedStrings	sr = LocalizedStrings.InternalGetLoader();
				
				if(null == sr)
					return null;
			
				localized = sr.resources.GetString(name, culture);
			}

			if (null != args && args.Length > 0) 
			{
				localized = string.Format(localized, args);
			}
			return localized;
		}

		public static string GetLocalizedString(string name)
		{
			return LocalizedStrings.GetLocalizedStringForCulture(null, name);
		}
		
		public static string GetLocalizedFormatted(string name, params object[] args)
		{
			return LocalizedStrings.GetLocalizedFormattedForCulture(null, name, args);
		}
		public static string GetLocalizedStringForCulture(CultureInfo culture, string name)
		{
			return LocalizedStrings.GetLocalizedFormattedForCulture(culture, name, null);
		}
		
		public static string GetLocalizedFormattedForCulture(CultureInfo culture, string name, params object[] args)
		{
			return LocalizedStrings.GetString(false, culture, name, args);
		}

		public static object GetObject(string name)
		{
			return LocalizedStrings.GetObjectForCulture(null, name);
		}
		
		/// <summary>
		/// Objects never consult the customizer, even when reached through GetObject, unlike the
		/// Get string family.
		/// </summary>
		public static object GetObjectForCulture(CultureInfo culture, string name)
		{
			LocalizedStrings	sr = LocalizedStrings.InternalGetLoader();
			
			if(null == sr)
				return null;
			
			return sr.resources.GetObject(name, culture);
		}
	}
}
