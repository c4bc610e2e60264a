using System.ComponentModel.Design;

using Infragistics.Win.UltraWinListBar;
using System;

namespace Infragistics.Win.UltraWinListBar
{
	/// <summary>
	/// Custom Designer that extends the UltraControlDesigner
	/// </summary>
	public class UltraListBarDesigner : UltraControlDesigner
	{
		#region Verbs

		private bool addedVerbs = false;

		/// <summary>
		/// Override of <see cref="IDesigner.Verbs"/>, indicates what verbs this designer provides.
		/// </summary>
		public override DesignerVerbCollection Verbs
		{
			get
			{
				DesignerVerbCollection verbs = base.Verbs;

				// The designer may read Verbs many times, so the flag keeps the three verbs from
				// being appended again to the base collection on each call. A null base collection
				// is passed through untouched and leaves the flag unset.
				if (this.addedVerbs || verbs == null)
					return verbs;

				// add new verbs that will appear in the designer
				verbs.Add( new DesignerVerb("Add Group", new System.EventHandler( this.OnAddGroup ) ) );
				verbs.Add( new DesignerVerb("Add Item", new System.EventHandler( this.OnAddItem ) ) );
			
				verbs.Add( new DesignerVerb("Remove Group", new System.EventHandler( this.OnRemoveGroup ) ) );
				// Set only after all three verbs are added, so a later call returns the same
				// collection unchanged.
				this.addedVerbs = true;

				// return the augmented verbs
				return verbs;

			}
		}

		/// <summary>
		/// Called when the AddGroup designer verb is invoked. 
		/// </summary>
		/// <param name="sender">The object that invoked the event.</param>
		/// <param name="e">The empty event arguments</param>
		void OnAddGroup(object sender, EventArgs e) 
		{
			// add a new group to the ultralistbar
			((UltraListBar)this.Control).Groups.Add( );
		}

		/// <summary>
		/// Called when the RemoveGroup designer verb is invoked.
		/// </summary>
		/// <param name="sender">The object that invoked the event.</param>
		/// <param name="e">The empty event arguments.</param>
		void OnRemoveGroup(object sender, EventArgs e) 
		{
			// remove the selected group from the collection
			if (((UltraListBar)this.Control).Groups.Count > 1)
				((UltraListBar)this.Control).Groups.Remove( ((UltraListBar)this.Control).SelectedGroup );
			else
				System.Windows.Forms.MessageBox.Show( "Can't delete the current group. Must always have one group in the control", "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error );
		}

		/// <summary>
		/// Called when the AddItem designer verb is invoked. 
		/// </summary>
		/// <param name="sender">The object that invoked the event.</param>
		/// <param name="e">The empty event arguments.</param>
		void OnAddItem(object sender, EventArgs e) 
		{
			// add an item to the currently selected group
			((UltraListBar)this.Control).SelectedGroup.Items.Add( );
		}

		#endregion Verbs
	}
}
