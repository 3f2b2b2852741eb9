// Stand-in for the HTTP devices the plug-ins poll (a controller's status XML, a robot's pages, a laser's log
// share, a JSON endpoint, an MTConnect agent): serves the files of one folder on loopback, read again on every
// request, so rewriting a file changes what the device reports.
using System;
using System.IO;
using System.Net;

namespace HttpDevice
{
    public static class Program
    {
        private const string Usage = "usage: HttpDevice.exe --port N --folder <dir> [--root-file <name>]";

        public static int Main(string[] args)
        {
            int port = 0;
            string folder = null, rootFile = "index.xml";
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--port": int.TryParse(args[i + 1], out port); break;
                    case "--folder": folder = args[i + 1]; break;
                    case "--root-file": rootFile = args[i + 1]; break;
                    default: port = 0; i = args.Length; break;
                }
            }
            if (port <= 0 || folder == null || args.Length % 2 != 0)
            {
                Console.Error.WriteLine(Usage);
                return 2;
            }

            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Prefixes.Add("http://localhost:" + port + "/");
            listener.Start();
            Console.WriteLine("serving {0} on http://127.0.0.1:{1}/", Path.GetFullPath(folder), port);
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                string path = Uri.UnescapeDataString(context.Request.Url.AbsolutePath).TrimStart('/');
                string file = Path.Combine(folder, path.Length == 0 ? rootFile : path);
                Serve(context.Response, file);
                Console.WriteLine("{0} /{1} {2}", context.Request.HttpMethod, path, context.Response.StatusCode);
            }
        }

        private static void Serve(HttpListenerResponse response, string file)
        {
            byte[] body;
            try
            {
                body = File.ReadAllBytes(file);
            }
            catch (Exception)
            {
                body = new byte[0];
                response.StatusCode = 404;
            }
            string extension = Path.GetExtension(file).ToLowerInvariant();
            response.ContentType = extension == ".xml" ? "text/xml" : extension == ".json" ? "application/json" : "text/html";
            response.ContentLength64 = body.Length;
            response.OutputStream.Write(body, 0, body.Length);
            response.Close();
        }
    }
}
