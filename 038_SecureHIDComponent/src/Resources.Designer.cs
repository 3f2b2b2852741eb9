namespace SecureHIDComponent {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal Resources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("SecureHIDComponent.Resources", typeof(Resources).Assembly);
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
        ///   Looks up a localized string similar to Operator input from a window on the shop-floor agent, turned into messages by regular expressions..
        /// </summary>
        internal static string ProtocolDetails {
            get {
                return ResourceManager.GetString("ProtocolDetails", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Secure HID.
        /// </summary>
        internal static string ProtocolName {
            get {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The plug-in's 64x64 icon: a blank placeholder (the original art is not in this repository).
        /// </summary>
        internal static System.Drawing.Bitmap SecureHID_64 {
            get {
                return new System.Drawing.Bitmap(64, 64);
            }
        }
    }
}
