using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// The embeddable editor of an <see cref="UltraCalculatorDropDown"/>: a text with a button
	/// that drops the control's calculator down; closing it with OK takes the calculator's value.
	/// </summary>
	public class CalcDropDownEditor : EditorWithTextAndDropDownBase
	{
		private readonly UltraCalculatorDropDown calculatorDropDown;
		private ToolStripDropDown popup = null;

		public CalcDropDownEditor( UltraCalculatorDropDown calculatorDropDown )
		{
			this.calculatorDropDown = calculatorDropDown;
		}

		public CalcDropDownEditor( EmbeddableEditorOwnerBase owner, UltraCalculatorDropDown calculatorDropDown ) : base( owner )
		{
			this.calculatorDropDown = calculatorDropDown;
		}

		public override bool DropDown()
		{
			if ( !base.DropDown() )
				return false;
			CalcDropDownHost host = this.calculatorDropDown.CalcDropDownHost;
			host.SetCalcDropDownEditor( this );
			if ( this.calculatorDropDown.CaclulatorDropDownStyle == CaclulatorDropDownStyle.ResetToZero )
				host.UltraCalculator.Clear();
			ToolStripControlHost item = new ToolStripControlHost( host );
			item.AutoSize = false;
			item.Size = host.Size;
			this.popup = new ToolStripDropDown();
			this.popup.Items.Add( item );
			this.popup.Show( this.calculatorDropDown, new Point( 0, this.calculatorDropDown.Height ) );
			return true;
		}

		public override void CloseUp()
		{
			if ( !this.IsDroppedDown )
				return;
			CalcDropDownHost host = this.calculatorDropDown.CalcDropDownHost;
			if ( host.GetModalFlag() )
				this.Value = host.UltraCalculator.DisplayValue;
			if ( this.popup != null )
			{
				this.popup.Items.Clear();
				this.popup.Close();
				this.popup.Dispose();
				this.popup = null;
			}
			base.CloseUp();
		}
	}
}
