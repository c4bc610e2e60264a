namespace Infragistics.Win.UltraWinStatusBar
{
    using Infragistics.Shared;

    /// <summary>
    /// Provides the singleton object which is used to customize product resources at runtime.
    /// </summary>
    public class Resources
    {
        /// <summary>
        /// The private constructor means the class only exposes its static Customizer.
        /// </summary>
        private Resources()
        {
        }

        /// <summary>
        /// The ResourceCustomizer singleton instance.
        /// </summary>
        public static Infragistics.Shared.ResourceCustomizer Customizer
        {
            // This returns the same instance that GetStringInternal consults, so a customization
            // set here affects the customized lookups.
            get { return ResourceCustomizerHolder.SharedCustomizer; }
        }
    }
}
