namespace Infragistics.Win.UltraWinEditors
{
    using System;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    using Infragistics.Shared;
    using Infragistics.Win;

    /// <summary>
    /// Owner context for UltraColorPicker control.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// In order to implement the UI Element and Editor Framework, we introduced owner context interfaces to implement. This owner
    /// context is given to the control, to intialize and maintain the UI Element and Editor Framework objects.
    /// </para>
    /// </remarks>
    public class ColorPickerControlOwnerInfo : EditorWithTextDropDownControlOwnerBase
    {
		#region Member Variables

		/// <summary>
		/// Starts at SystemColors.Control so the getter has a color to return before any edit-mode
		/// assignment has been made.
		/// </summary>
		private Color lastKnownGoodDisplayColor = SystemColors.Control;

		#endregion // Member Variables
		#region Constructor
	
		/// <summary>
		/// Constructor
		/// </summary>
		public ColorPickerControlOwnerInfo( EditorWithTextDropDownControlBase control ): base( control ) { }

		#endregion Constructor

		#region LastKnownGoodDisplayColor
    
		/// <summary>
		/// The last display color (color that's drawn in the color preview areas) while 
		/// in the edit mode.
		/// </summary>
		private Color LastKnownGoodDisplayColor
		{
			get
			{
				return this.lastKnownGoodDisplayColor;
			}
			set
			{
				// Assignments made outside edit mode are dropped, so the stored color only changes
				// while the editor is editing.
				if ( this.UltraColorPicker.ControlEditor.IsInEditMode )
					this.lastKnownGoodDisplayColor = value;
			}
		}

		#endregion // LastKnownGoodDisplayColor

		#region UltraColorPicker

		private UltraColorPicker UltraColorPicker
		{
			get
			{
				// Yields null when the owning control is not an UltraColorPicker, so members
				// reading through this property assume a color picker owner.
				return this.GetControl( this ) as UltraColorPicker;
			}
		}

		#endregion // UltraColorPicker

		#region Base Class Overrides

		#region GetValue

		/// <summary>
		/// Returns the current value of the editor.
		/// </summary>
		/// <returns>Value of the editor</returns>
		public override object GetValue( object ownerContext )
		{
			// The value comes from the control's Color property, not from the editor text, so it
			// agrees with the Color type reported below.
			return this.UltraColorPicker.Color;
		}

		#endregion GetValue

		#region GetDataType

		/// <summary>
		/// Returns the data type of the value of the editor.
		/// </summary>
		/// <returns>Data type of value of the editor.</returns>
		public override Type GetDataType( object ownerContext )
		{
			return typeof( System.Drawing.Color );
		}

		#endregion // GetDataType
    
		#endregion // Base Class Overrides
    }
}
