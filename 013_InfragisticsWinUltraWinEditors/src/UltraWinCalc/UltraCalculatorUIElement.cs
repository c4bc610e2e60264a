using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// The main element of an <see cref="UltraCalculator"/>: its display on top and its visible
	/// buttons below in rows; a click on a button pushes it.
	/// </summary>
	public class UltraCalculatorUIElement : ControlUIElementBase
	{
		private const int Columns = 6;
		private const int Space = 2;

		private TextUIElement textElement = null;

		public UltraCalculatorUIElement( UltraCalculator calculator ) : base( calculator, calculator )
		{
		}

		/// <summary>The element of the display.</summary>
		public TextUIElement TextElement
		{
			get
			{
				if ( this.textElement == null )
					this.textElement = new TextUIElement( this, "0" );
				return this.textElement;
			}
		}

		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			( (UltraCalculator)this.Control ).ResolveAppearance( ref appearance, ref requestedProps );
		}

		protected override void PositionChildElements()
		{
			UltraCalculator calculator = (UltraCalculator)this.Control;
			this.childElementsCollection = null;
			Rectangle area = this.RectInsideBorders;
			int rowHeight = Math.Max( calculator.Font.Height + 8, 1 );
			this.TextElement.Rect = new Rectangle( area.X + Space, area.Y + Space, area.Width - 2 * Space, rowHeight );
			this.ChildElements.Add( this.TextElement );

			int visible = 0;
			for ( int i = 0; i < calculator.Buttons.Count; i++ )
				if ( this.IsShown( calculator, calculator.Buttons[i] ) )
					visible++;
			int rows = Math.Max( 1, ( visible + Columns - 1 ) / Columns );
			int top = this.TextElement.Rect.Bottom + Space;
			int width = Math.Max( 1, ( area.Width - Space ) / Columns - Space );
			int height = Math.Max( 1, ( area.Bottom - top ) / rows - Space );
			int index = 0;
			for ( int i = 0; i < calculator.Buttons.Count; i++ )
			{
				CalculatorButton button = calculator.Buttons[i];
				if ( !this.IsShown( calculator, button ) )
					continue;
				ButtonUIElement element = new ButtonUIElement( this );
				element.Text = button.Caption;
				element.PrimaryContext = button;
				element.Rect = new Rectangle( area.X + Space + ( index % Columns ) * ( width + Space ),
					top + ( index / Columns ) * ( height + Space ), width, height );
				element.ElementClick += new UIElementEventHandler( this.OnButtonClick );
				this.ChildElements.Add( element );
				index++;
			}
		}

		private bool IsShown( UltraCalculator calculator, CalculatorButton button )
		{
			bool memory = button.Value.Length == 2 && button.Value[0] == 'M';
			return button.Visible && ( calculator.ShowMemoryButtons || !memory );
		}

		private void OnButtonClick( object sender, UIElementEventArgs e )
		{
			( (UltraCalculator)this.Control ).PushButton( (CalculatorButton)e.Element.GetContext( typeof( CalculatorButton ) ) );
		}
	}
}
