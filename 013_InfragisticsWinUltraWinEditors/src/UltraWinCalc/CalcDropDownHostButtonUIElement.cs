/*
 * A button element inside CalcDropDownHostUIElement, tagged as either OK or Cancel at
 * construction. When it resolves its appearance, it hands the work to the host control's matching
 * ResolveOkButtonAppearance or ResolveCancelButtonAppearance method. The host then merges the
 * user's appearance and defaults the text alignment.
 */
#region Using directives


using Infragistics.Shared;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win;

#endregion

namespace Infragistics.Win.UltraWinEditors.UltraWinCalc
{
	public class CalcDropDownHostButtonUIElement : ButtonUIElement
	{
        /// <summary>
        /// The host element passed in becomes the parent element, which the
        /// CalcDropDownHostUIElement property later reads back.
        /// </summary>
        public CalcDropDownHostButtonUIElement( CalcDropDownHostUIElement element, CalcDropDownHostButtonType type )
            : base( element )
		{
			buttonType = type;
		}

		#region InitAppearance

        /// <summary>
        /// Initializes the appearance.
        /// </summary>
        /// <param name="appearance">The appearance.</param>
        /// <param name="requestedProps">The requested props.</param>
        protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // An OK or Cancel button takes its appearance from the host control. Any other button
            // type falls back to the base button's resolution.
            if( buttonType == CalcDropDownHostButtonType.OK )
                this.CalcDropDownHostUIElement.CalcDropDownHost.ResolveOkButtonAppearance( ref appearance, ref requestedProps );
            else if( buttonType == CalcDropDownHostButtonType.Cancel )
                this.CalcDropDownHostUIElement.CalcDropDownHost.ResolveCancelButtonAppearance( ref appearance, ref requestedProps );
            else
                base.InitAppearance( ref appearance, ref requestedProps );
        }
		#endregion //InitAppearance

        /// <summary>
        /// Gets the calc drop down host UI element.
        /// </summary>
        /// <value>The calc drop down host UI element.</value>
        private CalcDropDownHostUIElement CalcDropDownHostUIElement
		{
			get
			{
				// The parent is cast to the host element, which is how the host control's resolve
				// methods are reached.
				return this.parentElement as CalcDropDownHostUIElement;
			}
		}

		#region private vars
		/// <summary>
		/// The OK default is overwritten by the constructor argument.
		/// </summary>
		private CalcDropDownHostButtonType buttonType = CalcDropDownHostButtonType.OK;
		#endregion
	}
}
