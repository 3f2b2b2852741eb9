/*
 * Starts a console-hosted Web API server that makes CncController reachable over HTTP. Startup
 * runs in a fixed order: find the machine's outward IPv4 address for the banner, initialise the
 * CNC data library, then open the self-host server on the configured port and block until Enter is
 * pressed. Failures in the first two steps are ignored or logged, and startup carries on.
 */
using System;
using System.Net.Http;
using System.Web.Http;
using System.Web.Http.SelfHost;
using System.Net;
using System.Configuration;

namespace fenlaDor
{
    public class Program
    {
        static void Main()
        {
            

            //Get IP
            string ipaddr = "localhost";

            // Connecting a UDP socket sends no packet. It only makes the OS pick the local
            // interface that routes to the probe host, and that interface's address becomes
            // ipaddr. On any failure, ipaddr stays "localhost".
            try
            {
                using (System.Net.Sockets.Socket socket = new System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Dgram, System.Net.Sockets.ProtocolType.IP))
                {
                    socket.Connect(ConfigurationManager.AppSettings["AddressProbeHost"] ?? "8.8.8.8", 65530);
                    ipaddr = (socket.LocalEndPoint as System.Net.IPEndPoint).Address.ToString();
                }
            }
            catch { };

            string port = ConfigurationManager.AppSettings["Port"] ?? "9000";
            string baseAddress = "http://" + ipaddr + ":" + port + "/";
            Console.WriteLine("Loading MineLin Robotics Dispatcher at " + baseAddress + "\n");

            //Startup Thinc API
            try
            {

            // If Init fails, the exception is only printed and the server still starts.
            new Lorvelio.CMDATAPI.DataAPI.CMachine().Init();

            }
            catch(Exception ex) 
            {
                Console.WriteLine("Failure to connect to ThincAPI!\n\n");
                Console.WriteLine("Failure exception:\n" + ex);
            }
            


            try
            {

            
            //Configure Api Controller Endpoint
            var config = new HttpSelfHostConfiguration("http://localhost:" + port);

            // A request to /api/cnc/status maps to CncController.Get("status"), and query
            // parameters bind to variable and value.
            config.Routes.MapHttpRoute(
                "DefaultApi", "api/{controller}/{cmd}",
                new { cmd = RouteParameter.Optional });

            // Start server.
            using (HttpSelfHostServer server = new HttpSelfHostServer(config))
            {
                // The server listens only inside this using block. ReadLine keeps it open, and
                // pressing Enter disposes it.
                server.OpenAsync().Wait();
                Console.WriteLine("\nClosing this window or pressing enter \n will prevent communication between Robot and CNC");
                Console.ReadLine();
            }

            }
            catch (Exception ex)
            {
                Console.WriteLine("Failure starting cyreVel:\n\n" + ex);
                Console.WriteLine("\n\n Press Enter to close this window.");
                Console.ReadLine();
            }
            
        }
    }
}
