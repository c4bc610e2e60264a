namespace Infragistics.Win.UltraWinEditors 
{
	using System.Windows.Forms;
	using System.Windows.Forms.Design;
	using Infragistics.Shared;
	using Infragistics.Win;

    

	/// <summary>
	/// An UltraComboEditorDesigner extends a <see cref="ControlDesigner"/> to provide 
	/// design time support through UI.
	/// </summary>
	public class UltraComboEditorDesigner : UltraControlDesigner
	{
		#region SelectionRules

		/// <summary>
		/// Gets the selection rules
		/// </summary>
		public override SelectionRules SelectionRules 
		{
			get 
			{
				UltraComboEditor combo = this.Control as UltraComboEditor;
				
				// An auto-sized combo computes its own height, so the designer drops the top and
				// bottom grab handles and only width can be dragged.
				if ( null != combo && combo.AutoSize )
					return base.SelectionRules & (~SelectionRules.TopSizeable) & (~SelectionRules.BottomSizeable);					
				else
					return base.SelectionRules;
			}
		}
		#endregion SelectionRules
	}
}
