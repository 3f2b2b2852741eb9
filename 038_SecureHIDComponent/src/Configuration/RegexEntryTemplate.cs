/*
 * Format strings whose {0} becomes a RegexEntryConfig index, so index 3 gives "Regex3".
 */
namespace SecureHIDComponent.Configuration
{
    public class RegexEntryTemplate
    {
        public string EnabledKeyTemplate = "ItemEnable{0}";
        public string RegexKeyTemplate = "Regex{0}";
        public string SampleKeyTemplate = "Sample{0}";
        public string OutputKeyTemplate = "Output{0}";
    }
}
