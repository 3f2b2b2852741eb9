/*
 * Format strings for a register entry's config keys; {0} takes the entry's index, giving for
 * example RegisterOutput3.
 */
namespace FanucRobotComponent.Configuration
{
    public static class RegisterTemplate
    {
        public static readonly string EnabledKeyTemplate = "RegisterEnabled{0}";
        public static readonly string RegisterAddressKeyTemplate = "RegisterAddress{0}";
        public static readonly string OutputKeyTemplate = "RegisterOutput{0}";
    }
}
