/*
 * Holds the XPath expressions that Parser runs against a loaded document. Each step uses the ns1
 * prefix, which Parser binds to the root element's default namespace. A leading // matches the
 * element at any depth, and Parser reads only the first match except for the modal functions. A
 * path ending in @name selects an attribute, whose value becomes the text read. The fields are
 * writable static strings, so changing one affects every Parser.
 */
namespace SelleTor
{
    public static class XPathKeys
    {
        public static string ProgramName = "//ns1:part-program";
        public static string ToolID = "//ns1:tool-id";
        /// <summary>
        /// The predicate keeps only messages whose level attribute is ERROR; AlarmNumber reads the
        /// code attribute of those same messages.
        /// </summary>
        public static string AlarmMessage = "//ns1:messages/ns1:message[@level='ERROR']";
        public static string AlarmNumber = "//ns1:messages/ns1:message[@level='ERROR']/@code";
        public static string MachineSerial = "//ns1:observation/@machine-serial";
        public static string Address = "//ns1:observation/@address";
        /// <summary>
        /// Every matching mg element is read, giving the modal function list that
        /// MachineInformation joins.
        /// </summary>
        public static string ModalFunctions = "//ns1:observation/ns1:modal-functions/ns1:mg";
        public static string AxesCount = "//ns1:observation/ns1:axes/@number";
        public static string ConfigurationVersion = "//ns1:observation/ns1:versions/ns1:configuration";
        public static string HMIVersion = "//ns1:observation/ns1:versions/ns1:hmi";
        public static string CNCVersion = "//ns1:observation/ns1:versions/ns1:cnc";
        public static string MasterVersion = "//ns1:observation/ns1:versions/ns1:master";
        public static string InterpolatorVersion = "//ns1:observation/ns1:versions/ns1:interpolator";
        public static string G63Version = "//ns1:observation/ns1:versions/ns1:g63";
        public static string TeldazoState = "//ns1:observation/ns1:state";
        public static string SpindleSpeed = "//ns1:observation/ns1:spindle/ns1:speed";
        public static string SpindleLoad = "//ns1:observation/ns1:spindle/ns1:load";
        /// <summary>
        /// Axis speed is read as the feed rate, separate from the spindle speed path.
        /// </summary>
        public static string FeedRate = "//ns1:observation/ns1:axes/ns1:speed";
        public static string SpindleOverride = "//ns1:observation/ns1:spindle/ns1:manual-override";
        public static string FeedRateOverride = "//ns1:observation/ns1:axes/ns1:manual-overrides/ns1:work";
        public static string RapidOverride = "//ns1:observation/ns1:axes/ns1:manual-overrides/ns1:rapid";
    }
}
