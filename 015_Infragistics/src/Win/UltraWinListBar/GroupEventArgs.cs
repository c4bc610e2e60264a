using System;

namespace Infragistics.Win.UltraWinListBar
{	
	/// <summary>
	/// GroupEventArgs are the method arguments passed to event handler methods.
	/// </summary>
	public class GroupEventArgs : System.EventArgs
	{
		/// <summary>
		/// Set once in the constructor; it may be null if the caller passes null.
		/// </summary>
		private Group group;

		/// <summary>
		/// GroupEventArgs constructor
		/// </summary>
		/// <param name="group">The Group associated with the event.</param>
		public GroupEventArgs( Group group )
		{
			this.group = group;
		}

		/// <summary>
		/// Returns the Group associated with the event.
		/// </summary>
		public Group Group { get { return this.group; } }
	}
}
