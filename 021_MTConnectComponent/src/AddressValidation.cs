using System;

namespace MTConnectComponent
{
    public static class AddressValidation
    {
        public static string SanitizeAddress(string uncleanAddress)
        {
            if (string.IsNullOrWhiteSpace(uncleanAddress))
                return null;
            Uri uri;
            try
            {
                uri = new Uri(uncleanAddress);
                // For example, "localhost:5000" parses with scheme "localhost" and an empty host,
                // so it is sent to the retry path.
                if (!uri.IsFile && uri.Host.Length == 0) throw new UriFormatException(); // host:port read as a scheme
            }
            catch (Exception)
            {
                try
                {
                    //lets assume the scheme was miss entered
                    var troubleUrl = uncleanAddress;
                    if(!uncleanAddress.StartsWith("http://") && !uncleanAddress.StartsWith("https://"))
                        troubleUrl = "http://" + uncleanAddress;
                    uri = new Uri(troubleUrl);
                }
                catch
                {
                    return null;
                }
            }

            return uri.ToString();
        }
    }
}
