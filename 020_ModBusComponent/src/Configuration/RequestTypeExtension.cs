/*
 * Maps each RequestType to the text that prefixes its threshold settings keys; any value without
 * its own case returns "Coil" and so reads and writes the Coil keys.
 */
namespace ModBusComponent.Configuration
{
    public static class RequestTypeExtension
    {
        /// <summary>
        /// Returns the text used in settings keys for the request type.
        /// </summary>
        public static string ToSettingsFriendlyString(this RequestType registerType)
        {
            switch (registerType)
            {
                case RequestType.HoldingRegister:
                    return "HoldingRegister";
                case RequestType.InputRegister:
                    return "InputRegister";
                case RequestType.Input:
                    return "Input";
                case RequestType.Coil:
                default:
                    return "Coil";
            }
        }
    }
}
