/*
 * Design-time category and description attributes that treat their constructor text as a resource
 * key and resolve it through the non-override LocalizedStrings lookup, so customizer overrides
 * never apply here.
 */
namespace Infragistics.Shared
{
	using System;
	using System.ComponentModel;
	using System.Resources;

	// Decorator classes for localization of descriptions & category names.
	[AttributeUsage(AttributeTargets.All & ~AttributeTargets.GenericParameter, AllowMultiple = false, Inherited = true)]
	internal sealed class LocalizedCategoryAttribute : CategoryAttribute
	{
		public LocalizedCategoryAttribute(string category) : base(category)
		{
		}

		/// <summary>
		/// The key given to the constructor arrives here, and the returned text becomes the
		/// displayed category.
		/// </summary>
		protected override String GetLocalizedString(string value)
		{
			return LocalizedStrings.GetLocalizedString(value);
		}
	}

	[AttributeUsage(AttributeTargets.All & ~AttributeTargets.GenericParameter, AllowMultiple = false, Inherited = true)]
	internal sealed class LocalizedDescriptionAttribute : DescriptionAttribute
	{
		// Flags that the description has already been localized, so
		// further calls can return early.
		//
		private bool localized = false;
		public LocalizedDescriptionAttribute(string description) : base(description)
		{
		}

		public override string Description
		{
			get
			{
				// The flag is set before the lookup, so the resource is read at most once;
				// afterwards base.Description returns the stored localized text.
				if ( !this.localized )
				{
					this.localized = true;
					this.DescriptionValue = LocalizedStrings.GetLocalizedString( base.Description );
				}
				return base.Description;
			}
		}
	}
}
