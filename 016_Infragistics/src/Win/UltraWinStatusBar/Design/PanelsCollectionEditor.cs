using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;

namespace Infragistics.Win.UltraWinStatusBar.Design
{
	#region PanelsCollectionEditor Class

	/// <summary>
	/// UITypeEditor used by UltraStatusPanelsCollection to create a dialog for editing the panes collection.
	/// </summary>
	public class PanelsCollectionEditor : System.ComponentModel.Design.CollectionEditor 
	{
		// Track the value that gets passed to EditValue so that it can be passed to SetItems 
		// when the preview array gets updated as the user moves items up/down in the 
		// collection. 
		// Also hang onto the CollectionForm so that its value can be set when the preview
		// gets updated so that it displays correctly.
		//
		private object collectionValue = null;
		/// <summary>
		/// Saved from CreateCollectionForm so OnPropChanged can refresh the form while it is open.
		/// </summary>
		private System.ComponentModel.Design.CollectionEditor.CollectionForm collectionForm = null;
		
		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="PanelsCollectionEditor"/> class.
		/// </summary>
		/// <param name="type"></param>
		public PanelsCollectionEditor( Type type ) : base( type )
		{
		}
		#endregion // Constructor	
    
		#region EditValue

		/// <summary>
        /// Edits the specified value using the editor style provided.
        /// </summary>
        /// <param name="context">The reference context</param>
        /// <param name="provider">The service provider</param>
        /// <param name="value">The object being edited</param>        
		/// <returns>The new value</returns>
		public override object EditValue( ITypeDescriptorContext context, IServiceProvider provider, object value )
		{
			// Stored for OnPropChanged, because the form's own value and context are not set while
			// EditValue is still running.
			this.collectionValue = value;

			// Hook into the CollectionPropChanged event
			Infragistics.Shared.SubObjectPropChangeEventHandler eventHandler = null;
			UltraStatusPanelsCollection panels = value as UltraStatusPanelsCollection;
			if (null != panels)
			{
				eventHandler = new Infragistics.Shared.SubObjectPropChangeEventHandler( OnPropChanged );
				panels.SubObjectPropChanged += eventHandler;
			}
			
			// Let the base class do it's thing
			object retValue = null;
			try
			{
				// The base shows the collection dialog and returns only when it closes, so the
				// event is hooked only while the dialog is open.
				retValue = base.EditValue( context, provider, value );
			}
			catch
			{
				throw;
			}
			finally
			{
				// Unhook the event.
				if (null != panels && null != eventHandler)
					panels.SubObjectPropChanged -= eventHandler;
				// The event is unhooked in finally, so it does not stay attached after the dialog
				// closes or throws.
				panels = null;
			}

			this.collectionValue = null;
			
			return retValue;
		}

		#endregion	//	EditValue

		#region OnPropChanged

		private void OnPropChanged( Infragistics.Shared.PropChangeInfo propChange )
		{
			// Only index changes, such as moving items up or down, need the preview list rebuilt.
			if ( propChange.FindPropId( StatusBarPropertyIds.Index ) == null )
				return;

			UltraStatusPanelsCollection panels = propChange.Source as UltraStatusPanelsCollection;
			if ( panels == null )
				return;

			object[] items = panels.All;
			// Use the EditValue we saved when we entered EditValue since this Form's
			// value and Context are not set yet (since we're still in EditValue)
			this.SetItems( this.collectionValue, items );
			// Now set the collection form's value so it will be formatted properly
			this.collectionForm.EditValue = this.collectionValue;
		}

		#endregion // OnPropChanged

		#region CreateCollectionForm	

		/// <summary>
		/// Called when the form is being created to allow the object to add its own options to the form
		/// </summary>
		protected override CollectionForm CreateCollectionForm()
		{
			this.collectionForm = base.CreateCollectionForm();
			
			return this.collectionForm;
        }	
		#endregion	//	CreateCollectionForm	
	}
	#endregion // PanelsCollectionEditor Class
}
