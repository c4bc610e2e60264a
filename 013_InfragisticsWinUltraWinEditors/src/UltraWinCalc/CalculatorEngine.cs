using System;
using System.Collections.Generic;
using System.Globalization;
using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	public delegate void BeforeButtonClickedEventHandler( object sender, OnBeforeButtonClickedEventArgs e );
	public delegate void BeforeCalculateImmediateEventHandler( object sender, OnCalculateImmediateEventArgs e );
	public delegate void BeforeCalculatePendingEventHandler( object sender, OnCalculatePendingEventArgs e );
	public delegate void BeforeDefaultCalculationFailEventHandler( object sender, OnDefaultCalculationFailEventArgs e );

	/// <summary>The set of buttons a calculator shows.</summary>
	public enum CalculatorStyle { Basic = 0 }

	/// <summary>What the drop-down calculator starts from when it opens.</summary>
	public enum CaclulatorDropDownStyle { ResetToZero = 0, UseEditorValue = 1 }

	/// <summary>The buttons of the drop-down calculator's host.</summary>
	public enum CalcDropDownHostButtonType { OK = 0, Cancel = 1 }

	/// <summary>
	/// Does the arithmetic of a calculator: takes button presses and keeps the number being
	/// entered, the operation waiting for its second operand and the memory.
	/// </summary>
	public class CalculatorEngine
	{
		#region Member Vars

		private string entry = "0";				// the number shown, with '.' as decimal point
		private decimal previousValue = 0M;
		private string pendingOperation = null;
		private bool startNewEntry = true;
		private bool hasError = false;
		private string errorText = null;
		private decimal? memory = null;

		private bool autoDetectDecimalSymbol = true;
		private bool autoDetectGroupSymbol = true;
		private string decimalSymbol = null;
		private string groupSymbol = null;
		private bool digitGrouping = false;
		private int groupSize = 3;

		#endregion Member Vars

		#region Events

		public event BeforeButtonClickedEventHandler BeforeButtonClicked;
		public event BeforeCalculateImmediateEventHandler BeforeCalculateImmediate;
		public event EventHandler AfterCalculateImmediate;
		public event BeforeCalculatePendingEventHandler BeforeCalculatePending;
		public event EventHandler AfterCalculatePending;
		public event BeforeCalculateImmediateEventHandler BeforeActionButtonPressed;
		public event EventHandler AfterActionButtonPressed;
		public event EventHandler AfterCalculationComplete;
		public event BeforeDefaultCalculationFailEventHandler DefaultCalculationFail;

		#endregion Events

		#region Display

		/// <summary>The number shown, as a value.</summary>
		public decimal DisplayValue
		{
			get { return decimal.Parse( this.entry, CultureInfo.InvariantCulture ); }
		}

		/// <summary>The text shown: the number with the decimal and group symbols, or the error.</summary>
		public string DisplayString
		{
			get
			{
				if ( this.hasError )
					return this.errorText;
				string sign = this.entry.StartsWith( "-" ) ? "-" : string.Empty;
				string digits = this.entry.TrimStart( '-' );
				int point = digits.IndexOf( '.' );
				string whole = point < 0 ? digits : digits.Substring( 0, point );
				string fraction = point < 0 ? null : digits.Substring( point + 1 );
				if ( this.digitGrouping && this.groupSize > 0 )
					for ( int i = whole.Length - this.groupSize; i > 0; i -= this.groupSize )
						whole = whole.Insert( i, this.GroupSymbol );
				return sign + whole + ( fraction == null ? string.Empty : this.DecimalSymbol + fraction );
			}
		}

		public bool HasErrorOccurred { get { return this.hasError; } }

		#endregion Display

		#region Symbols

		public bool AutoDetectDecimalSymbol
		{
			get { return this.autoDetectDecimalSymbol; }
			set { this.autoDetectDecimalSymbol = value; }
		}

		/// <summary>The decimal symbol: the culture's, unless one is set and detection is off.</summary>
		public string DecimalSymbol
		{
			get
			{
				if ( this.autoDetectDecimalSymbol || string.IsNullOrEmpty( this.decimalSymbol ) )
					return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
				return this.decimalSymbol;
			}
			set { this.decimalSymbol = value; }
		}

		public bool AutoDetectGroupSymbol
		{
			get { return this.autoDetectGroupSymbol; }
			set { this.autoDetectGroupSymbol = value; }
		}

		/// <summary>The digit group symbol: the culture's, unless one is set and detection is off.</summary>
		public string GroupSymbol
		{
			get
			{
				if ( this.autoDetectGroupSymbol || string.IsNullOrEmpty( this.groupSymbol ) )
					return CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator;
				return this.groupSymbol;
			}
			set { this.groupSymbol = value; }
		}

		public bool DigitGrouping
		{
			get { return this.digitGrouping; }
			set { this.digitGrouping = value; }
		}

		public int GroupSize
		{
			get { return this.groupSize; }
			set { this.groupSize = value; }
		}

		public bool ShouldSerializeAutoDetectDecimalSymbol() { return !this.autoDetectDecimalSymbol; }
		public bool ShouldSerializeDecimalSymbol() { return !string.IsNullOrEmpty( this.decimalSymbol ); }
		public bool ShouldSerializeAutoDetectGroupSymbol() { return !this.autoDetectGroupSymbol; }
		public bool ShouldSerializeGroupSymbol() { return !string.IsNullOrEmpty( this.groupSymbol ); }
		public bool ShouldSerializeDigitGrouping() { return this.digitGrouping; }
		public bool ShouldSerializeGroupSize() { return this.groupSize != 3; }

		public void ResetAutoDetectDecimalSymbol() { this.autoDetectDecimalSymbol = true; }
		public void ResetDecimalSymbol() { this.decimalSymbol = null; }
		public void ResetAutoDetectGroupSymbol() { this.autoDetectGroupSymbol = true; }
		public void ResetGroupSymbol() { this.groupSymbol = null; }
		public void ResetDigitGrouping() { this.digitGrouping = false; }
		public void ResetGroupSize() { this.groupSize = 3; }

		#endregion Symbols

		#region Memory

		public bool HasMemoryValue { get { return this.memory.HasValue; } }

		/// <summary>The memory: its text and its value.</summary>
		public KeyValuePair<string, decimal> MemoryValue
		{
			get
			{
				decimal value = this.memory ?? 0M;
				return new KeyValuePair<string, decimal>( value.ToString( CultureInfo.CurrentCulture ), value );
			}
		}

		public void MemoryStore() { this.MemoryStore( this.DisplayValue ); }

		public void MemoryStore( decimal number ) { this.memory = number; this.startNewEntry = true; }

		public void MemoryAdd() { this.MemoryAdd( this.DisplayValue ); }

		public void MemoryAdd( decimal number ) { this.memory = ( this.memory ?? 0M ) + number; this.startNewEntry = true; }

		public void MemoryClear() { this.memory = null; }

		public void MemoryRecall()
		{
			if ( !this.memory.HasValue )
				return;
			this.SetEntry( this.memory.Value );
			this.startNewEntry = true;
		}

		#endregion Memory

		#region Clearing

		public void ClearAll()
		{
			this.ClearEntry();
			this.previousValue = 0M;
			this.pendingOperation = null;
		}

		public void ClearEntry()
		{
			this.entry = "0";
			this.hasError = false;
			this.startNewEntry = true;
		}

		public void BackSpace()
		{
			if ( this.hasError || this.startNewEntry )
				return;
			this.entry = this.entry.Length > 1 ? this.entry.Substring( 0, this.entry.Length - 1 ) : "0";
			if ( this.entry == "-" )
				this.entry = "0";
		}

		#endregion Clearing

		#region PushButton

		/// <summary>Does what the button stands for; a null button does nothing.</summary>
		public void PushButton( CalculatorButton button )
		{
			if ( button == null )
				return;
			OnBeforeButtonClickedEventArgs clicked = new OnBeforeButtonClickedEventArgs( button );
			if ( this.BeforeButtonClicked != null )
				this.BeforeButtonClicked( this, clicked );
			if ( clicked.Cancel )
				return;

			string action = clicked.Button.Value;
			if ( action.Length == 1 && char.IsDigit( action[0] ) )
				this.AppendDigit( action );
			else switch ( action )
			{
				case ".": this.AppendDecimalPoint(); break;
				case "+": case "-": case "*": case "/": this.SetPendingOperation( action ); break;
				case "=": this.Equals(); break;
				case "MC": this.MemoryClear(); break;
				case "MR": this.MemoryRecall(); break;
				case "MS": this.MemoryStore(); break;
				case "M+": this.MemoryAdd(); break;
				case "Backspace": this.BackSpace(); break;
				case "CE": this.ClearEntry(); break;
				case "C": this.ClearAll(); break;
				default: this.CalculateImmediate( action ); break;
			}
		}

		private void AppendDigit( string digit )
		{
			if ( this.hasError )
				return;
			if ( this.startNewEntry || this.entry == "0" )
				this.entry = digit;
			else if ( this.entry == "-0" )
				this.entry = "-" + digit;
			else
				this.entry += digit;
			this.startNewEntry = false;
		}

		private void AppendDecimalPoint()
		{
			if ( this.hasError )
				return;
			if ( this.startNewEntry )
				this.entry = "0.";
			else if ( this.entry.IndexOf( '.' ) < 0 )
				this.entry += ".";
			this.startNewEntry = false;
		}

		/// <summary>An operator: completes the operation waiting, then waits for the next operand.</summary>
		private void SetPendingOperation( string operation )
		{
			if ( this.hasError )
				return;
			OnCalculatePendingEventArgs e = new OnCalculatePendingEventArgs( this.entry,
				this.previousValue.ToString( CultureInfo.InvariantCulture ), operation );
			if ( this.BeforeCalculatePending != null )
				this.BeforeCalculatePending( this, e );
			if ( e.Cancel )
				return;
			if ( this.pendingOperation != null && !this.startNewEntry )
			{
				if ( !this.Complete() )
					return;
			}
			else
				this.previousValue = this.DisplayValue;
			this.pendingOperation = operation;
			this.startNewEntry = true;
			if ( this.AfterCalculatePending != null )
				this.AfterCalculatePending( this, EventArgs.Empty );
		}

		private new void Equals()
		{
			if ( this.hasError || this.pendingOperation == null )
				return;
			OnCalculateImmediateEventArgs e = new OnCalculateImmediateEventArgs( this.entry, "=" );
			if ( this.BeforeActionButtonPressed != null )
				this.BeforeActionButtonPressed( this, e );
			if ( e.Cancel )
				return;
			if ( this.Complete() )
			{
				this.pendingOperation = null;
				this.startNewEntry = true;
				if ( this.AfterActionButtonPressed != null )
					this.AfterActionButtonPressed( this, EventArgs.Empty );
				if ( this.AfterCalculationComplete != null )
					this.AfterCalculationComplete( this, EventArgs.Empty );
			}
		}

		/// <summary>Applies the waiting operation to the previous value and the entry.</summary>
		private bool Complete()
		{
			decimal left = this.previousValue, right = this.DisplayValue;
			if ( this.pendingOperation == "/" && right == 0M )
				return this.Fail( "Cannot divide by zero.", new string[] { this.previousValue.ToString( CultureInfo.InvariantCulture ), this.entry }, "/" );
			decimal result;
			try
			{
				switch ( this.pendingOperation )
				{
					case "+": result = left + right; break;
					case "-": result = left - right; break;
					case "*": result = left * right; break;
					default: result = left / right; break;
				}
			}
			catch ( OverflowException )
			{
				return this.Fail( "Overflow.", new string[] { this.previousValue.ToString( CultureInfo.InvariantCulture ), this.entry }, this.pendingOperation );
			}
			this.previousValue = result;
			this.SetEntry( result );
			return true;
		}

		/// <summary>A function of the number shown, such as a square root.</summary>
		private void CalculateImmediate( string operation )
		{
			if ( this.hasError )
				return;
			OnCalculateImmediateEventArgs e = new OnCalculateImmediateEventArgs( this.entry, operation );
			if ( this.BeforeCalculateImmediate != null )
				this.BeforeCalculateImmediate( this, e );
			if ( e.Cancel )
				return;
			decimal x = this.DisplayValue;
			double d = (double)x;
			double result;
			switch ( operation )
			{
				case "Sign":
					this.entry = this.entry.StartsWith( "-" ) ? this.entry.Substring( 1 ) : "-" + this.entry;
					this.RaiseAfterImmediate();
					return;
				case "Percent": this.SetEntry( this.previousValue * x / 100M ); this.startNewEntry = true; this.RaiseAfterImmediate(); return;
				case "Sqrt": result = Math.Sqrt( d ); break;
				case "Inverse": result = x == 0M ? double.NaN : 1.0 / d; break;
				case "Square": result = d * d; break;
				case "Cube": result = d * d * d; break;
				case "Pow10": result = Math.Pow( 10.0, d ); break;
				case "Exp": result = Math.Exp( d ); break;
				case "Ln": result = Math.Log( d ); break;
				case "Log": result = Math.Log10( d ); break;
				case "Pi": result = Math.PI; break;
				case "Factorial":
					result = x < 0M || x != decimal.Truncate( x ) ? double.NaN : 1.0;
					for ( int i = 2; i <= d && !double.IsInfinity( result ); i++ )
						result *= i;
					break;
				default: return;
			}
			if ( double.IsNaN( result ) || double.IsInfinity( result ) || Math.Abs( result ) > (double)decimal.MaxValue )
			{
				this.Fail( "Invalid input for function.", new string[] { this.entry }, operation );
				return;
			}
			this.SetEntry( (decimal)result );
			this.startNewEntry = true;
			this.RaiseAfterImmediate();
		}

		private void RaiseAfterImmediate()
		{
			if ( this.AfterCalculateImmediate != null )
				this.AfterCalculateImmediate( this, EventArgs.Empty );
		}

		/// <summary>Reports a failed calculation; unless a handler cancels, the display shows the error.</summary>
		private bool Fail( string message, string[] values, string operation )
		{
			OnDefaultCalculationFailEventArgs e = new OnDefaultCalculationFailEventArgs( message, values, operation );
			if ( this.DefaultCalculationFail != null )
				this.DefaultCalculationFail( this, e );
			if ( !e.Cancel )
			{
				this.hasError = true;
				this.errorText = e.ErrMsg;
				this.pendingOperation = null;
				this.startNewEntry = true;
			}
			return false;
		}

		private void SetEntry( decimal value )
		{
			this.entry = value.ToString( CultureInfo.InvariantCulture );
			if ( this.entry.IndexOf( '.' ) >= 0 )
				this.entry = this.entry.TrimEnd( '0' ).TrimEnd( '.' );
		}

		#endregion PushButton
	}
}
