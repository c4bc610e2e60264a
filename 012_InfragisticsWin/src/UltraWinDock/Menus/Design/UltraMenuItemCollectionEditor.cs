using System;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.Drawing.Design;

namespace Infragistics.Win.UltraWinDock.Menus.Design
{
	/// <summary>
	/// This is the type editor for the UltraMenuItem.DropDownItems Collection.
	/// </summary>
	public class UltraMenuItemCollectionEditor : CollectionEditor
	{
		#region Private Methods
		/// <summary>
		/// This is a reference to the cached form editor we create. While that form is visible,
		/// EditValue edits the collection with a new instance of the UltraMenuItemCollectionEditor.
		/// </summary>
		private CollectionEditor.CollectionForm cachedForm = null;
		#endregion Private Methods

		#region Constructor
		/// <summary>
		/// Creates a new instance of the UltraMenuItemCollectionEditor class
		/// </summary>
		public UltraMenuItemCollectionEditor() : base ( typeof(Menu.MenuItemCollection) )
		{
		}
		#endregion Constructor

		#region CreateCollectionItemType
		/// <summary>
		/// Returns UltraMenuItem
		/// </summary>
		/// <returns></returns>
		protected override System.Type CreateCollectionItemType()
		{
			// The designer creates UltraMenuItem instances when the user adds items, even though
			// the edited collection type is Menu.MenuItemCollection.
			return typeof( UltraMenuItem );
		}
		#endregion CreateCollectionItemType

		#region EditValue
		/// <summary>
		/// Edits the value
		/// </summary>
		/// <param name="context">The context</param>
		/// <param name="provider">The provider</param>
		/// <param name="value">The value</param>
		/// <returns></returns>
		public override object EditValue(System.ComponentModel.ITypeDescriptorContext context, System.IServiceProvider provider, object value)
		{
			// Since the form editor will not unload if you open the form while it is
			// visible, create a new editor instance and edit the same collection.
			//
			if ( null != this.cachedForm && this.cachedForm.Visible )
			{
				// A second editor is used because this one's cached form is still showing; reusing
				// it would not open a fresh dialog for the same collection.
				UltraMenuItemCollectionEditor editor = new UltraMenuItemCollectionEditor();

				// The cast calls the UITypeEditor entry point, which dispatches to the new
				// editor's overrides, including its own form caching.
				return ((UITypeEditor)editor).EditValue( context, provider, value );
			}

			return base.EditValue (context, provider, value);
		}
		#endregion EditValue

		#region CreateCollectionForm
		/// <summary>
		/// Overriden. Returns the collection form and caches it.
		/// </summary>
		/// <returns>The collection form created by the base class</returns>
		protected override CollectionForm CreateCollectionForm()
		{
			// The form is remembered so EditValue can tell whether this editor's dialog is still
			// visible on a later, nested edit.
			cachedForm = base.CreateCollectionForm ( );
			return cachedForm;
		}
		#endregion CreateCollectionForm
	}
}
