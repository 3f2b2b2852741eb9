// Stand-in for the monitoring host's network library (the host is not part of this repository).
using System;
using System.Net;

namespace Predator.Net
{
    public interface IPredatorWebClient : IDisposable
    {
        /// <summary>Time allowed for one request, in milliseconds.</summary>
        int Timeout { get; set; }

        string DownloadString(string address);
    }

    /// <summary>
    /// A web client whose requests give up after Timeout milliseconds. It reads http(s) and file:// addresses.
    /// </summary>
    public class WebClient : System.Net.WebClient, IPredatorWebClient
    {
        public WebClient()
            : this(100000)
        {
        }

        public WebClient(int timeoutInMilliseconds)
        {
            Timeout = timeoutInMilliseconds;
        }

        public int Timeout { get; set; }

        protected override WebRequest GetWebRequest(Uri address)
        {
            WebRequest request = base.GetWebRequest(address);
            request.Timeout = Timeout;
            var http = request as HttpWebRequest;
            if (http != null)
            {
                http.ReadWriteTimeout = Timeout;
            }
            return request;
        }
    }
}
