/*
 * Restricts the design-time grab handles of an UltraTextEditor: an autosizing single-line editor
 * loses its top and bottom handles, so it can be resized only in width.
 */
namespace Infragistics.Win.UltraWinEditors
{
    #region Using directives

    #region From system

    using System.Windows.Forms;
    using System.Windows.Forms.Design;
    using Microsoft.Win32;

    #endregion // From system

    #region From Infragistics

    using Infragistics.Shared;

    #endregion // From Infragistics

    #endregion // Using directives

    /// <summary>
    /// Designer for the UltraTextEditor
    /// </summary>
    public class UltraTextEditorDesigner : UltraControlDesigner
    {
        #region SelectionRules

        /// <summary>
        /// Determines the grab handles shown in design view.
        /// </summary>
        public override System.Windows.Forms.Design.SelectionRules SelectionRules
        {
            get
            {
                // The as cast gives null for any other control type, which then falls through to
                // the base rules.
                UltraTextEditor control = this.Control as UltraTextEditor;

                // In this state the control sets its own height through AdjustHeight.
                if ( control != null && control.AutoSize && !control.Multiline )
                    return base.SelectionRules & ~SelectionRules.TopSizeable & ~SelectionRules.BottomSizeable;

                return base.SelectionRules;
            }
        }

        #endregion //SelectionRules
    }
}
