namespace Infragistics.Win.UltraWinDock {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    public class Resources {
        
        private Resources() {
        }
        
        /// <summary>
        ///   Returns a ResourceCustomizer instance that can be used to locate string and 
        ///   object resources that can be customized
        /// </summary>
        public static Infragistics.Shared.ResourceCustomizer Customizer {
            get {
                return ResourceHolder.SharedCustomizer;
            }
        }
    }
}
