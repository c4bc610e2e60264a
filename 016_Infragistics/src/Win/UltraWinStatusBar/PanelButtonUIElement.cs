using Infragistics.Shared;
using Infragistics.Win;

namespace Infragistics.Win.UltraWinStatusBar
{
    /// <summary>	
    /// Generic UIElement for button presentation 
    /// UI elements, with a contextual UltraStatusPanel instance.
    /// </summary>
    public class PanelButtonUIElement : DependentImageAndTextButtonUIElement
    {
        /// <summary>
        /// Forwards both arguments unchanged; the panel this button acts on is resolved later from
        /// the element's context, not from the constructor.
        /// </summary>
        public PanelButtonUIElement( IUIElementImageAndTextProvider provider, UIElement parent )
            : base( provider, parent )
        {
        }

        public UltraStatusPanel Panel
        {
            get
            {
                // Searches the context chain (the true argument) so the button finds the panel of
                // the PanelUIElement it sits in; yields null when no panel context is present.
                return this.GetContext( typeof( UltraStatusPanel ), true ) as UltraStatusPanel;
            }
        }

        #region PerformPanelButtonClick	

        /// <summary>
        /// Called when the user clicks the button.
        /// </summary>
        private void PerformPanelButtonClick()
        {
            UltraStatusBar statusBar = this.Control as UltraStatusBar;
            UltraStatusPanel panel = this.Panel;

            // Nothing is raised when the element is not hosted in an UltraStatusBar or has no
            // panel context.
            if ( statusBar != null && panel != null )
                statusBar.RaiseStatusBarEvent( StatusBarEventIds.ButtonClick, new PanelEventArgs( panel ) );
        }
        #endregion // PerformPanelButtonClick	

        #region OnClick

        /// <summary>
        /// Standard override for handling mouse clicks on this element.
        /// </summary>
        protected override void OnClick()
        {
            // Only push buttons raise ButtonClick, and only for a left-button press on a clickable
            // button; check buttons report through OnCheckStateChange instead.
            if ( this.ButtonType == UIElementButtonType.PushButton &&
                this.leftButtonDown &&
                this.CanClickButton )
            {
                this.PerformPanelButtonClick();
            }

            // The base click handling always runs, whether or not ButtonClick was raised.
            base.OnClick();
        }

        #endregion // OnClick

        #region OnCheckStateChange

        /// <summary>
        /// Notification that this element's check state has changed.
        /// </summary>
        protected override void OnCheckStateChange()
        {
            UltraStatusPanel panel = this.Panel;

            // Copies the button's check state back to the panel, so the panel's Checked value
            // follows what the user toggled.
            if ( panel != null )
                panel.Checked = this.IsChecked;

            base.OnCheckStateChange();
        }

        #endregion // OnCheckStateChange
    }
}
