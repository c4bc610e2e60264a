// Stand-in for the control suite's UltraWinTabs product: only the types and members that
// part 012 (UltraWinDock) uses. Tabs of docked groups are kept as plain items; no tab strip
// of its own is drawn.
using System.Collections;

namespace Infragistics.Win.UltraWinTabs
{
	/// <summary>Style of a tab strip.</summary>
	public enum TabStyle
	{
		Default = 0,
		Standard = 1,
		Flat = 2,
		PropertyPage = 3,
		VisualStudio = 4,
		VisualStudioAlwaysShowFlat = 5,
		Office2003 = 6,
	}

	/// <summary>How tabs are sized.</summary>
	public enum TabSizing
	{
		Default = 0,
		WidthAndHeight = 1,
	}

	/// <summary>Settings of a tab strip.</summary>
	public class TabSettings
	{
		/// <summary>The style in use; Default resolves to Standard.</summary>
		public TabStyle TabStyle = TabStyle.Default;

		public TabStyle TabStyleResolved
		{
			get { return this.TabStyle == TabStyle.Default ? TabStyle.Standard : this.TabStyle; }
		}
	}

	/// <summary>One tab of a tab strip.</summary>
	public class TabItemBase
	{
		/// <summary>The text shown on the tab.</summary>
		public virtual string Text { get { return string.Empty; } }
	}

	/// <summary>The element of one tab.</summary>
	public class TabItemUIElement : UIElement
	{
		public TabItemUIElement(UIElement parent) : base(parent) { }
	}

	/// <summary>The element of a row of tabs.</summary>
	public class TabRowUIElement : UIElement
	{
		public TabRowUIElement(UIElement parent) : base(parent) { }
	}

	/// <summary>A button element inside a tab.</summary>
	public class TabItemButtonUIElement : UIElement
	{
		public TabItemButtonUIElement(UIElement parent) : base(parent) { }
	}
}
