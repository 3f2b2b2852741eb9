// Stand-in for the monitoring host's plug-in library (the host is not part of this repository).
using System;

namespace Predator.CNCService.Plugins
{
    public static class IPParser
    {
        /// <summary>
        /// Splits "host:port" (a scheme or path is dropped) into the host and the port; without a
        /// readable port the default port is used.
        /// </summary>
        public static Tuple<string, uint> CleanPortAndIP(string address, uint defaultPort)
        {
            string host = (address ?? string.Empty).Trim();
            int scheme = host.IndexOf("://", StringComparison.Ordinal);
            if (scheme >= 0)
            {
                host = host.Substring(scheme + 3);
            }
            int path = host.IndexOf('/');
            if (path >= 0)
            {
                host = host.Substring(0, path);
            }
            uint port = defaultPort;
            int colon = host.LastIndexOf(':');
            if (colon >= 0 && colon == host.IndexOf(':'))
            {
                uint parsed;
                if (uint.TryParse(host.Substring(colon + 1), out parsed))
                {
                    port = parsed;
                }
                host = host.Substring(0, colon);
            }
            return Tuple.Create(host, port);
        }
    }
}
