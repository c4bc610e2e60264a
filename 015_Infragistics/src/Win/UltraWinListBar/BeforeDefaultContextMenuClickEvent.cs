using System;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// Parameter object for the UltraListBar.BeforeDefaultContextMenuClick event.
	/// </summary>
	/// <seealso cref="ContextMenuAction"/>
	/// <seealso cref="UltraListBar.DefaultContextMenu"/>
	/// <seealso cref="UltraListBar.ProvideContextMenu"/>
	/// <seealso cref="UltraListBar.AfterDefaultContextMenuClick"/>
	public class BeforeDefaultContextMenuClickArgs : System.ComponentModel.CancelEventArgs
	{
		/// <summary>
		/// Passed through unchanged; the Context remarks list the element types expected here.
		/// </summary>
		private object context = null;
		private ContextMenuAction action;

		/// <summary>
		/// Constructor for event arguments.
		/// </summary>
		/// <param name="context">Context object on which the default menu was invoked.</param>
		/// <param name="action">The action performed.</param>
		public BeforeDefaultContextMenuClickArgs(
			object context,
			ContextMenuAction action)
		{
			this.context = context;
			this.action = action;
		}

		/// <summary>
		/// Gets the context object on which the default menu was invoked.
		/// </summary>
		/// <remarks><para>Actual type of object returned will depend on
		/// input specified by the user and will be one of the following:</para>
		/// <UL>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.ItemUIElement"/></LI>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.GroupUIElement"/></LI>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.GroupHeaderUIElement"/></LI>
		/// </UL>
		/// </remarks>
		public object Context { get { return this.context; } }

		/// <summary>
		/// Gets the action being performed.
		/// </summary>
		public ContextMenuAction Action { get { return this.action; } }
	}

	/// <summary>
	/// Parameter object for the UltraListBar.AfterDefaultContextMenuClick event.
	/// </summary>
	/// <seealso cref="ContextMenuAction"/>
	/// <seealso cref="UltraListBar.DefaultContextMenu"/>
	/// <seealso cref="UltraListBar.ProvideContextMenu"/>
	/// <seealso cref="UltraListBar.BeforeDefaultContextMenuClick"/>
	public class AfterDefaultContextMenuClickArgs : System.EventArgs
	{
		/// <summary>
		/// Passed through unchanged; the Context remarks list the element types expected here.
		/// </summary>
		private object context = null;
		private ContextMenuAction action;

		/// <summary>
		/// Constructor for event arguments.
		/// </summary>
		/// <param name="context">Context object on which the default menu was invoked.</param>
		/// <param name="action">The action performed.</param>
		public AfterDefaultContextMenuClickArgs(
			object context,
			ContextMenuAction action)
		{
			this.context = context;
			this.action = action;
		}

		/// <summary>
		/// Gets the context object on which the default menu was invoked.
		/// </summary>
		/// <remarks><para>Actual type of object returned will depend on
		/// input specified by the user and will be one of the following:</para>
		/// <UL>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.ItemUIElement"/></LI>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.GroupUIElement"/></LI>
		///  <LI><see cref="Infragistics.Win.UltraWinListBar.GroupHeaderUIElement"/></LI>
		/// </UL>
		/// </remarks>
		public object Context { get { return this.context; } }

		/// <summary>
		/// Gets the action performed.
		/// </summary>
		public ContextMenuAction Action { get { return this.action; } }
	}
}
