// Test helper: a loopback port nothing listens on.
using System.Net;
using System.Net.Sockets;

namespace TestSupport
{
    public static class Ports
    {
        /// <summary>A port the system hands out as free on loopback (closed again before it is returned).</summary>
        public static int Free()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }
    }
}
