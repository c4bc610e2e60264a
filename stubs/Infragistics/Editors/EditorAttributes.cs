// Stand-in for the control suite's shared attributes that part 013 (UltraWinEditors) puts on its
// classes and properties. They carry the string key they are given; the suite's string tables
// that would turn a key into display text are not to be had.
using System;
using System.ComponentModel;

namespace Infragistics.Shared
{
	/// <summary>A property category given by its string-table key.</summary>
	[AttributeUsage(AttributeTargets.All)]
	public sealed class LocalizedCategoryAttribute : CategoryAttribute
	{
		public LocalizedCategoryAttribute(string category) : base(category) { }
	}

	/// <summary>A description given by its string-table key.</summary>
	[AttributeUsage(AttributeTargets.All)]
	public sealed class LocalizedDescriptionAttribute : DescriptionAttribute
	{
		public LocalizedDescriptionAttribute(string description) : base(description) { }
	}

	/// <summary>Names the toolbox item of a control by its string-table key.</summary>
	[AttributeUsage(AttributeTargets.Class)]
	public sealed class LocalizedToolboxItemAttribute : Attribute
	{
		public LocalizedToolboxItemAttribute(string name) { this.Name = name; }

		public string Name { get; }
	}

	/// <summary>Names the toolbox item of a control.</summary>
	[AttributeUsage(AttributeTargets.Class)]
	public sealed class ToolboxItemNameAttribute : Attribute
	{
		public ToolboxItemNameAttribute(string name) { this.Name = name; }

		public string Name { get; }
	}

	/// <summary>The accessible description of a control, by its string-table key.</summary>
	[AttributeUsage(AttributeTargets.Class)]
	public sealed class AccessibleDescriptionAttribute : Attribute
	{
		public AccessibleDescriptionAttribute(string description) { this.Description = description; }

		public string Description { get; }
	}
}

namespace Infragistics.Win.AppStyling
{
	/// <summary>Names the style class a control belongs to.</summary>
	[AttributeUsage(AttributeTargets.Class)]
	public sealed class StyleClassificationAttribute : Attribute
	{
		public StyleClassificationAttribute(string name) { this.Name = name; }

		public string Name { get; }
	}
}
