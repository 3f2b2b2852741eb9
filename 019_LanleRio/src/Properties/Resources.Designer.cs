namespace LanleRio.Properties
{
    using System.Drawing;
    using System.Globalization;
    using System.Resources;

    /// <summary>
    /// Strongly typed access to the images in Resources.resx.
    /// </summary>
    internal static class Resources
    {
        private static ResourceManager resourceMan;

        internal static ResourceManager ResourceManager => resourceMan ?? (resourceMan = new ResourceManager("LanleRio.Properties.Resources", typeof(Resources).Assembly));

        internal static CultureInfo Culture { get; set; }
        internal static Bitmap Bluetooth_logo => (Bitmap)ResourceManager.GetObject("Bluetooth_logo", Culture);
        internal static Bitmap Bluetooth_logo___Connecting => (Bitmap)ResourceManager.GetObject("Bluetooth_logo___Connecting", Culture);
        internal static Bitmap Bluetooth_logo___ON => (Bitmap)ResourceManager.GetObject("Bluetooth_logo___ON", Culture);
        internal static Bitmap Close => (Bitmap)ResourceManager.GetObject("Close", Culture);
        internal static Bitmap Complete_and_ok_blue => (Bitmap)ResourceManager.GetObject("Complete_and_ok_blue", Culture);
        internal static Bitmap Direction_East_WF => (Bitmap)ResourceManager.GetObject("Direction_East_WF", Culture);
        internal static Bitmap Direction_North_WF => (Bitmap)ResourceManager.GetObject("Direction_North_WF", Culture);
        internal static Bitmap Direction_South_WF => (Bitmap)ResourceManager.GetObject("Direction_South_WF", Culture);
        internal static Bitmap Direction_West_WF => (Bitmap)ResourceManager.GetObject("Direction_West_WF", Culture);
        internal static Bitmap Full_Screen_WF => (Bitmap)ResourceManager.GetObject("Full_Screen_WF", Culture);
        internal static Bitmap KNI_LOGO_The_Best_Workhold => (Bitmap)ResourceManager.GetObject("KNI_LOGO_The_Best_Workhold", Culture);
        internal static Bitmap KNI_in_Kontrol => (Bitmap)ResourceManager.GetObject("KNI_in_Kontrol", Culture);
        internal static Bitmap Media_Back => (Bitmap)ResourceManager.GetObject("Media_Back", Culture);
        internal static Bitmap Start_Media => (Bitmap)ResourceManager.GetObject("Start_Media", Culture);
        internal static Bitmap Stop_Media => (Bitmap)ResourceManager.GetObject("Stop_Media", Culture);
        internal static Bitmap WP_20160617_08_48_52_Pro => (Bitmap)ResourceManager.GetObject("WP_20160617_08_48_52_Pro", Culture);
        internal static Bitmap Zoom_In => (Bitmap)ResourceManager.GetObject("Zoom_In", Culture);
        internal static Bitmap Zoom_Out => (Bitmap)ResourceManager.GetObject("Zoom_Out", Culture);
        internal static Bitmap arrow_right_b => (Bitmap)ResourceManager.GetObject("arrow_right_b", Culture);
        internal static Bitmap lorvelio_global => (Bitmap)ResourceManager.GetObject("lorvelio_global", Culture);
    }
}
