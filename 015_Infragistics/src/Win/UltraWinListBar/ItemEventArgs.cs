using System;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// ItemEventArgs is passed as a parameter when an event related the an Item fires.
	/// </summary>
	public class ItemEventArgs : System.EventArgs
	{
		/// <summary>
		/// Set once in the constructor; it may be null if the caller passes null.
		/// </summary>
		private Item item;

		/// <summary>
		/// ItemEventArgs constructor
		/// </summary>
		/// <param name="item">The Item associated with the event</param>
		public ItemEventArgs( Item item  )
		{
			this.item = item;
		}		

		/// <summary>
		/// Returns the Item associated with the event.
		/// </summary>
		public Item Item { get { return this.item; } }			
	}	
}
