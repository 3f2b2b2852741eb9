namespace VelvitraComponent {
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
                    resourceMan = new global::System.Resources.ResourceManager("VelvitraComponent.Resources", typeof(Resources).Assembly);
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
        ///   Looks up a localized string similar to Velvitra control data collector: operation mode, program status, program and line, and alarms over LSV2 by IP address..
        /// </summary>
        internal static string ProtocolDetails {
            get {
                return ResourceManager.GetString("ProtocolDetails", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Velvitra.
        /// </summary>
        internal static string ProtocolName {
            get {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The plug-in's 64x64 and 32x32 icon: a blank placeholder (the original art is not in this repository).
        /// </summary>
        internal static System.Drawing.Bitmap Velvitra_64x64_and_32x32 {
            get {
                return new System.Drawing.Bitmap(64, 64);
            }
        }
    }
}
