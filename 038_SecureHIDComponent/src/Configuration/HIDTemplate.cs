/*
 * Holds the fixed key names that HIDConfig uses to read and write its settings in DeviceConfig,
 * and that EntriesToSave lists in this same order before the per-entry regex keys.
 */
using Predator.CNCService.Plugins;



namespace SecureHIDComponent.Configuration
{
    /// <summary>
    /// A collection of preset labels for user's configuration controls.
    /// </summary>
    public static class HIDTemplate
    {
        /// <summary>
        /// These are mutable static fields, so reassigning one changes the key every later read,
        /// write and save uses.
        /// </summary>
        public static string IPAddressKeyTemplate = "IPAddress";
        public static string HIDWindowTitleKeyTemplate = "HIDWindowTitle";
        public static string HIDHotKeyKeyTemplate = "HIDHotKey";
        /// <summary>
        /// One key backs both HIDWindowUseHotKey and HIDUseWindowTitle, the latter storing its
        /// value inverted.
        /// </summary>
        public static string HIDWindowUseHotKeyKeyTemplate = "HIDWindowUseHotKey";
        public static string DNCWindowTitleKeyTemplate = "DNCWindowTitle";
        public static string DNCHotKeyKeyTemplate = "DNCHotKey";
        public static string DNCWindowUseHotKeyKeyTemplate = "DNCWindowUseHotKey";
        public static string WatchFolderKeyTemplate = "WatchFolder";
        public static string SelectFolderKeyTemplate = "SelectFolder";
        public static string WatchFolderEnableKeyTemplate = "WatchFolderEnable";
        public static string SelectFolderEnableKeyTemplate = "SelectFolderEnable";
    }
}
