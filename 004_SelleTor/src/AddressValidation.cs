using System;

namespace SelleTor
{
    /// <summary>
    /// Turns a user-entered machine address into an absolute URI string, or null when nothing
    /// usable can be built.
    /// </summary>
    public static  class AddressValidation
    {
        /// <summary>
        /// Returns the supplied address as an absolute URI string. When the address cannot be parsed as given,
        /// 'http://' is prefixed if no protocol is present. Returns null when the address is empty or cannot be parsed.
        /// </summary>
        public static string SanitizeAddress(string uncleanAddress)
        {
            if (string.IsNullOrWhiteSpace(uncleanAddress))
            {
                return null;
            }

            Uri uriInput;

            try
            {
                uriInput = new Uri(uncleanAddress);
            }
            catch (Exception )
            {
                try
                {
                    var modifiedURLifMissingProtocol = uncleanAddress;
                    // if it doesn't have http protocol, add back the protocol
                    if (
                        !uncleanAddress.StartsWith("http://") &&
                        !uncleanAddress.StartsWith("https://")
                        )
                    {
                        // Only http is ever added; an address that needs https must be entered
                        // with its scheme.
                        modifiedURLifMissingProtocol = "http://" + uncleanAddress;
                    }

                    uriInput = new Uri(modifiedURLifMissingProtocol);
                }
                catch
                {
                    return null;
                }
            }

            return uriInput.ToString();
        }
    }
}
