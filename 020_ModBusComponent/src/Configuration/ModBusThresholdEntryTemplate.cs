/*
 * Key patterns in which {0} takes the request-type text and {1} the entry index; Coil and 2, for
 * example, turn AddressKeyTemplate into "CoilThresholdAddress2".
 */
namespace ModBusComponent.Configuration
{
    /// <summary>
    /// Settings key templates for threshold entries.
    /// </summary>
    public static class ModBusThresholdEntryTemplate
    {
        public static readonly string EnabledKeyTemplate = "{0}ThresholdEnabled{1}";
        public static readonly string AddressKeyTemplate = "{0}ThresholdAddress{1}";
        public static readonly string ReadStyleKeyTemplate = "{0}ThresholdReadType{1}";
        public static readonly string OutputKeyTemplate = "{0}ThresholdOutput{1}";
        public static readonly string ThresholdKeyTemplate = "{0}ThresholdThreshold{1}";
    }
}
