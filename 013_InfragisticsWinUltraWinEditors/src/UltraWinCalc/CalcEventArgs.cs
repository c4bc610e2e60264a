using System;
using System.ComponentModel;
using System.Windows.Forms;
using Infragistics.Win;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	#region OnBeforeButtonClickedEventArgs
	/// <summary>
	/// Event arguements from the before buttonclicked event.
	/// </summary>
	public class OnBeforeButtonClickedEventArgs : CancelEventArgs
	{
		/// <summary>
		/// Constructor which takes the CalculatorButton clicked.
		/// </summary>
		/// <param name="button">CalcualtorButton of the button clicked.</param>
		public OnBeforeButtonClickedEventArgs(CalculatorButton button)
		{
            this.button = button;
		}

		/// <summary>
		/// Gets / sets the CalculatorButton for the clicked button.
		/// </summary>
		public CalculatorButton Button
		{
			get 
			{
				return this.button;
			}
			set 
			{
				this.button = value;
			}
		}
		#region private vars
        private CalculatorButton button;
		#endregion
    }
	#endregion // OnBeforeButtonClickedEventArgs
	
	#region OnDefaultCalculationFailEventArgs
	/// <summary>
	/// Event arguements from the DefaultCalculationFail event.
	/// </summary>
	public class OnDefaultCalculationFailEventArgs : CancelEventArgs
	{
		/// <summary>
		/// Constructor which takes the error message, the values and the operation.
		/// </summary>
		/// <param name="errMsg">Error message.</param>
        /// <param name="values">String array of numbers in the list.</param>
        /// <param name="operation">String of the operation clovked.</param>
		public OnDefaultCalculationFailEventArgs(string errMsg, string[]values, string operation)
		{
			this.errMsg = errMsg;
            this.values = values;
            this.operation = operation;
		}

		public string ErrMsg
		{
			get 
			{
				return this.errMsg;
			}
			set 
			{
				this.errMsg = value;
			}
		}

        /// <summary>
        /// Gets/sets a string array of numbers in the list.
        /// </summary>
        public string[] Values
        {
            get
            {
                return this.values;
            }
            set
            {
                this.values = value;
            }
        }

        /// <summary>
        /// Gets/sets a string of the current operation.
        /// </summary>
        public string Operation
        {
            get
            {
                return this.operation;
            }
            set
            {
                this.operation = value;
            }
        }

        #region private vars
        private string errMsg = "";
        private string[] values = null;
        private string operation = "";
		#endregion
    }
    #endregion // OnDefaultCalculationFailEventArgs

	#region OnCalculateImmediateEventArgs
	/// <summary>
	/// Event arguements used for the after and before CalculateImmediate events.
	/// </summary>
	public class OnCalculateImmediateEventArgs : CancelEventArgs
	{
		/// <summary>
		/// Constructor which takes the current value and the operation.
		/// </summary>
		/// <param name="currentValue">Value in the current value text box.</param>
		/// <param name="operation">String of the operation being used.</param>
		public OnCalculateImmediateEventArgs( 
            string currentValue, 
            string operation )
		{
            this.currentValue = currentValue;
            this.operation = operation;
		}

		/// <summary>
		/// Gets/sets a string of the current number in the current value text box.
		/// </summary>
		public string CurrentValue
		{
			get 
			{
				return this.currentValue;
			}
			set 
			{
				this.currentValue = value;
			}
		}

		/// <summary>
		/// Gets/sets the numberic value of is the current value box.
		/// </summary>
		public decimal CurrentValueDecimal
		{
			get 
			{
                try
                {
                    // Parsing uses the current culture; a null or non-numeric value makes the
                    // getter throw a localized exception instead of the parse error.
                    decimal decimalValue = decimal.Parse(this.currentValue);
                    return decimalValue;
                }
                catch
                {
                    throw new Exception(SR.GetString("LE_V2_Exception_11"));
                }
			}
			set 
			{
				// Stored back as text in the current culture, so the getter reads it back.
				this.currentValue = value.ToString();
			}
		}

        /// <summary>
        /// Gets/sets the operation currently being used.
        /// </summary>
        public string Operation
		{
			get 
			{
                return this.operation;
			}
			set 
			{
                this.operation = value;
			}
		}
		#region Private Vars
		private string currentValue;
        private string operation;
		#endregion
	}
	#endregion // OnCalculateImmediateEventArgs
	
	#region OnCalculatePendingEventArgs
	/// <summary>
	/// Event arguements used for the CalculatePending events.
	/// </summary>
	public class OnCalculatePendingEventArgs : OnCalculateImmediateEventArgs
	{
		/// <summary>
		/// Constructor which takes the current value, the previous value and the operation.
		/// </summary>
		/// <param name="currentValue">Value in the current value text box.</param>
        /// <param name="previousValue">String of the value in the previous text box.</param>
        /// <param name="operation">String of the operation being used.</param>
		public OnCalculatePendingEventArgs( string currentValue, string previousValue, string operation)
            : base( currentValue, operation )
		{
		    this.previousValue = previousValue;
		}

		/// <summary>
		/// Gets/sets the previous value.
		/// </summary>
		public string PreviousValue
		{
			get 
			{
                return this.previousValue;
			}
			set 
			{
				this.previousValue = value;
			}
		}

		/// <summary>
		/// Gets/sets the numberic value of the previous value.
		/// </summary>
		public decimal PreviousValueDecimal
		{
			get 
			{
                try
                {
                    // Same parsing rule as CurrentValueDecimal: a null or non-numeric previous
                    // value throws the localized exception.
                    decimal decimalValue = decimal.Parse(this.previousValue);
                    return decimalValue;
                }
                catch
                {
                    throw new Exception(SR.GetString("LE_V2_Exception_11"));
                }
			}
			set 
			{
				// Stored back as text in the current culture, so PreviousValueDecimal reads it
				// back.
				this.previousValue = value.ToString();
			}
		}

		#region Private Vars
        private string previousValue;
		#endregion
	}
	#endregion // OnCalculatePendingEventArgs
}
