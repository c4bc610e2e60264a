namespace Infragistics.Win.UltraWinStatusBar.Design
{
	using System;
	using System.ComponentModel;
	using System.ComponentModel.Design;
    using Infragistics.Shared;
    using System.Windows.Forms;

    /// <summary>
    /// Type converter for choosing which control to contain.
    /// </summary>
    public class PanelControlConverter : ReferenceConverter
	{
		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="PanelControlConverter"/> class.
		/// </summary>
		/// <param name="type"></param>
		public PanelControlConverter(Type type) : base(type)
		{
		}
		#endregion

		#region IsValueAllowed

		/// <summary>
		/// Returns whether the given value object is valid for this type and for the
		/// specified context.
		/// </summary>
        /// <param name="context">Context</param>
        /// <param name="value">Value</param>
        /// <returns>True if the value is allowed</returns>
        protected override bool IsValueAllowed(ITypeDescriptorContext context, object value)
		{
			// Null is allowed, so the hosted control can be cleared.
			if (value == null)
				return true;

            Control c = value as System.Windows.Forms.Control;
            
            if (c == null)			
                return false;

			// Without a context the edited panel is unknown, so no control is allowed.
			if (context == null)
				return false;

            UltraStatusPanel panel = context.Instance as UltraStatusPanel;
            if ( panel == null ||
                 panel.UltraStatusBar == null)
                return false;

            switch (panel.Style)
            {
                case PanelStyle.CharacterPosition:
                    // CharacterPosition panels accept only a RichTextBox.
                    return c is RichTextBox;

                case PanelStyle.ControlContainer:
                    // disallow forms
                    //
                    if (c is System.Windows.Forms.Form)
					{
                        return false;
					}
                
                    // if we are at the status bar or one of the parents, then 
                    // return false
                    if (c == panel.UltraStatusBar)
                        return false;

                    // Any control that contains the status bar is refused as well, since the
                    // status bar cannot host its own ancestor.
                    for (Control parent = panel.UltraStatusBar.Parent; parent != null; parent = parent.Parent)
            					if (c == parent)
                            return false;
            	break;
            }
            
			// For styles not listed above, any control passes.
			return true;
        } // End of IsValueAllowed
        #endregion //IsValueAllowed
	}
}
