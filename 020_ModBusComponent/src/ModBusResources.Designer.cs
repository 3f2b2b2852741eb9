namespace ModBusComponent {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class ModBusResources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal ModBusResources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("ModBusComponent.ModBusResources", typeof(ModBusResources).Assembly);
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
        ///   Looks up a localized string similar to Modbus TCP data collector: reads the configured coils, inputs and registers on each poll..
        /// </summary>
        internal static string ProtocolDetails {
            get {
                return ResourceManager.GetString("ProtocolDetails", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to ModBus.
        /// </summary>
        internal static string ProtocolName {
            get {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   The plug-in's 64x64 icon: a blank placeholder (the original art is not in this repository).
        /// </summary>
        internal static System.Drawing.Bitmap Modbus_64x64 {
            get {
                return new System.Drawing.Bitmap(64, 64);
            }
        }
    }
}
