using System;
using System.Collections;
using System.Windows.Forms;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	/// <summary>
	/// One button of a calculator: the action it does (<see cref="Value"/>), its caption, the key
	/// that names it and the keys that press it.
	/// </summary>
	public class CalculatorButton
	{
		// The 35 built-in buttons, in the order UltraCalculator adds them: memory (0-3), digits
		// and sign (4-14), decimal point (15), operators (16-19), functions (20-22), equals and
		// the further functions (23-31), backspace, clear entry and clear (32-34).
		private static readonly CalculatorButton[] prePopulated = new CalculatorButton[]
		{
			new CalculatorButton( "MC", "MC", "MC", Keys.None, Keys.None ),
			new CalculatorButton( "MR", "MR", "MR", Keys.None, Keys.None ),
			new CalculatorButton( "MS", "MS", "MS", Keys.None, Keys.None ),
			new CalculatorButton( "M+", "M+", "M+", Keys.None, Keys.None ),
			new CalculatorButton( "0", "0", "0", Keys.D0, Keys.NumPad0 ),
			new CalculatorButton( "1", "1", "1", Keys.D1, Keys.NumPad1 ),
			new CalculatorButton( "2", "2", "2", Keys.D2, Keys.NumPad2 ),
			new CalculatorButton( "3", "3", "3", Keys.D3, Keys.NumPad3 ),
			new CalculatorButton( "4", "4", "4", Keys.D4, Keys.NumPad4 ),
			new CalculatorButton( "5", "5", "5", Keys.D5, Keys.NumPad5 ),
			new CalculatorButton( "6", "6", "6", Keys.D6, Keys.NumPad6 ),
			new CalculatorButton( "7", "7", "7", Keys.D7, Keys.NumPad7 ),
			new CalculatorButton( "8", "8", "8", Keys.D8, Keys.NumPad8 ),
			new CalculatorButton( "9", "9", "9", Keys.D9, Keys.NumPad9 ),
			new CalculatorButton( "Sign", "+/-", "Sign", Keys.F9, Keys.None ),
			new CalculatorButton( ".", ".", ".", Keys.Decimal, Keys.OemPeriod ),
			new CalculatorButton( "/", "/", "/", Keys.Divide, Keys.OemQuestion ),
			new CalculatorButton( "*", "*", "*", Keys.Multiply, Keys.None ),
			new CalculatorButton( "-", "-", "-", Keys.Subtract, Keys.OemMinus ),
			new CalculatorButton( "+", "+", "+", Keys.Add, Keys.Oemplus ),
			new CalculatorButton( "Sqrt", "sqrt", "Sqrt", Keys.None, Keys.None ),
			new CalculatorButton( "Percent", "%", "Percent", Keys.None, Keys.None ),
			new CalculatorButton( "Inverse", "1/x", "Inverse", Keys.R, Keys.None ),
			new CalculatorButton( "=", "=", "=", Keys.Enter, Keys.None ),
			new CalculatorButton( "Square", "x^2", "Square", Keys.None, Keys.None ),
			new CalculatorButton( "Cube", "x^3", "Cube", Keys.None, Keys.None ),
			new CalculatorButton( "Pow10", "10^x", "Pow10", Keys.None, Keys.None ),
			new CalculatorButton( "Exp", "e^x", "Exp", Keys.None, Keys.None ),
			new CalculatorButton( "Ln", "ln", "Ln", Keys.None, Keys.None ),
			new CalculatorButton( "Log", "log", "Log", Keys.None, Keys.None ),
			new CalculatorButton( "Factorial", "n!", "Factorial", Keys.None, Keys.None ),
			new CalculatorButton( "Pi", "pi", "Pi", Keys.None, Keys.None ),
			new CalculatorButton( "Backspace", "Backspace", "Backspace", Keys.Back, Keys.None ),
			new CalculatorButton( "CE", "CE", "CE", Keys.Delete, Keys.None ),
			new CalculatorButton( "C", "C", "C", Keys.Escape, Keys.None ),
		};

		private string value;
		private string caption;
		private string key;
		private Keys keyCode;
		private Keys keyCodeAlternate;

		public CalculatorButton( string value, string caption, string key, Keys keyCode, Keys keyCodeAlternate )
		{
			this.value = value;
			this.caption = caption;
			this.key = key;
			this.keyCode = keyCode;
			this.keyCodeAlternate = keyCodeAlternate;
			this.Visible = true;
		}

		/// <summary>The action the button does.</summary>
		public string Value { get { return this.value; } }

		/// <summary>The text shown on the button.</summary>
		public string Caption { get { return this.caption; } }

		/// <summary>The name the button is found and pushed by.</summary>
		public string Key { get { return this.key; } }

		public Keys KeyCode { get { return this.keyCode; } }

		public Keys KeyCodeAlternate { get { return this.keyCodeAlternate; } }

		/// <summary>Whether the button is shown.</summary>
		public bool Visible { get; set; }

		/// <summary>The built-in button at the index.</summary>
		public static CalculatorButton GetPrePopulatedButton( int index )
		{
			return prePopulated[index];
		}
	}

	/// <summary>
	/// The buttons of an <see cref="UltraCalculator"/>.
	/// </summary>
	public class CalculatorButtonCollection : SubObjectsCollectionBase
	{
		private UltraCalculator calculator;

		public CalculatorButtonCollection( UltraCalculator calculator )
		{
			this.calculator = calculator;
		}

		public override bool IsReadOnly { get { return false; } }

		public CalculatorButton this[int index]
		{
			get { return (CalculatorButton)this.GetItem( index ); }
		}

		/// <summary>Adds a copy of a built-in button.</summary>
		public void PrepopulateButton( CalculatorButton button, bool visible )
		{
			this.PrepopulateButton( button.Value, button.Caption, visible, button.Key, button.KeyCode, button.KeyCodeAlternate );
		}

		/// <summary>Adds a button.</summary>
		public void PrepopulateButton( string value, string caption, bool visible, string key, Keys keyCode, Keys keyCodeAlternate )
		{
			CalculatorButton button = new CalculatorButton( value, caption, key, keyCode, keyCodeAlternate );
			button.Visible = visible;
			this.InternalAdd( button );
			this.NotifyPropChange( PropertyID.Buttons );
		}
	}
}
