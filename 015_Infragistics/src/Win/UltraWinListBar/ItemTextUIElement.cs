namespace Infragistics.Win.UltraWinListBar
{
	using Infragistics.Win;

	/// <summary>
	/// The ListBar's text ui element class.
	/// </summary>
	public class ItemTextUIElement : TextUIElement
	{
		#region Constructor
		
		/// <summary>
		/// Constructor for the ItemTextUIElement.
		/// </summary>
		/// <param name="parent">The parent element.</param>
		/// <param name="text">The text to display.</param>
		public ItemTextUIElement(UIElement parent, string text)
			: base(parent, text)
		{
		}
		#endregion Constructor

		#region PositionChildElements

		/// <summary>
		/// Override that positions child elements.
		/// </summary>
		protected override void PositionChildElements()
		{
			// We are not interested in this because we don't want the editor to be positioned
			// inside the item text ui element.
		}

		#endregion // PositionChildElements

		#region WrapText

		/// <summary>
		/// Indicates that the text of the element wraps.
		/// </summary>
		public override bool WrapText 
		{
			// Wrapping is always on, and the owning element decides line breaks through MultiLine
			// and the width of the rect.
			get
			{
				return true;
			}
		}

		#endregion // WrapText
	}
}
