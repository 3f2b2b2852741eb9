namespace SecureSiemensComponent.Properties {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class SecureSiemensResources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal SecureSiemensResources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("SecureSiemensComponent.Properties.SecureSiemensResources", typeof(SecureSiemensResources).Assembly);
                }
                return resourceMan;
            }
        }
        
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Siemens SINUMERIK control through the shop-floor agent: state, program, part count, overrides, feed and spindle, tags and thresholds..
        /// </summary>
        internal static string ProtocolDetails {
            get {
                return ResourceManager.GetString("ProtocolDetails", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Secure Siemens.
        /// </summary>
        internal static string ProtocolName {
            get {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The plug-in's 64x64 icon: a blank placeholder (the original art is not in this repository).
        /// </summary>
        internal static System.Drawing.Bitmap Secure_Siemens_MDC_64x64 {
            get {
                return new System.Drawing.Bitmap(64, 64);
            }
        }
    }
}
