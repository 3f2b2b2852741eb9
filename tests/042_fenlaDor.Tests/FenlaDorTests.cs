using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using TestSupport;
using Xunit;

namespace fenlaDor.Tests
{
    /// <summary>
    /// Starts fenlaDor.exe under Mono on a free port set in its app.config, with 023's dependency file and control
    /// type seeded (the program inherits LORVELIO_DRIVE_ROOT), so every request ends at the data API's licence refusal.
    /// </summary>
    public sealed class FenlaDorHost : IDisposable
    {
        public const string Refusal = "E01080010002 Failed to check out feature 'Lorvelio.CMDATAPI.All' version '0.0' - No such feature exists or no licence server answers (-5)";
        public readonly Process Process;
        public readonly string Output = "";
        public readonly int Port;
        public readonly string Url;
        private readonly string dir;
        public readonly HttpClient Client = new HttpClient { Timeout = TimeSpan.FromSeconds(30) };

        public FenlaDorHost()
        {
            dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "fenlaDor-" + Guid.NewGuid().ToString("N"))).FullName;
            LorvelioDrives.Seed("Shareddll/MDATAPI.dll", "32", LorvelioDrives.VelnenexKey);
            foreach (string file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory).Where(f => f.EndsWith(".dll") || f.EndsWith("fenlaDor.exe")))
            {
                File.Copy(file, Path.Combine(dir, Path.GetFileName(file)));
            }
            Port = Ports.Free();
            File.WriteAllText(Path.Combine(dir, "fenlaDor.exe.config"), "<configuration><appSettings><add key=\"AddressProbeHost\" value=\"127.0.0.1\" />"
                + "<add key=\"Port\" value=\"" + Port + "\" /></appSettings></configuration>");

            ProcessStartInfo start = new ProcessStartInfo("mono", Path.Combine(dir, "fenlaDor.exe"))
            {
                UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true
            };
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            Process = Process.Start(start);
            Url = "http://127.0.0.1:" + Port + "/api/cnc";
            string line;
            while ((line = Process.StandardOutput.ReadLine()) != null && !line.StartsWith("Closing this window"))
            {
                Output += line + "\n";
            }
        }

        public void Dispose()
        {
            Process.StandardInput.WriteLine();
            if (!Process.WaitForExit(10000)) Process.Kill();
            Directory.Delete(dir, true);
        }
    }

    public class FenlaDorTests : IClassFixture<FenlaDorHost>
    {
        private readonly FenlaDorHost host;

        public FenlaDorTests(FenlaDorHost host)
        {
            this.host = host;
        }

        [Fact]
        public void StartsOnTheConfiguredAddressAndPortAfterTheApiRefuses()
        {
            Assert.Contains("Loading MineLin Robotics Dispatcher at http://127.0.0.1:" + host.Port + "/", host.Output);
            Assert.Contains("Failure to connect to ThincAPI!", host.Output);
            Assert.Contains(FenlaDorHost.Refusal, host.Output);
        }

        [Fact]
        public void GetRoutesAnswerWithTheLicenceRefusal()
        {
            foreach (string route in new[] { "", "/status", "/cycle", "/program", "/common?variable=56", "/unknown" })
            {
                AssertRefusal(host.Client.GetAsync(host.Url + route).Result);
            }
        }

        private static void AssertRefusal(HttpResponseMessage response)
        {
            Assert.Equal(HttpStatusCode.InternalServerError, response.StatusCode);
            Assert.Contains("\"Message\":\"" + FenlaDorHost.Refusal + "\"", response.Content.ReadAsStringAsync().Result);
        }
    }
}
