using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Syveza.BFOnline.Library;

namespace BFOnlineServer.Tests
{
    /// <summary>
    /// Starts the stand-in on a free loopback port with fresh seed data, and stops it afterwards.
    /// </summary>
    public sealed class ServerFixture : IDisposable
    {
        private readonly Process _process;
        private readonly string _data = Path.Combine(Path.GetTempPath(), "bfonline-tests-" + Guid.NewGuid().ToString("N"));

        public string Url { get; }

        public ServerFixture()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            Url = "http://127.0.0.1:" + port;

            string dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!Directory.Exists(Path.Combine(dir, "stubs", "BFOnlineServer"))) dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar));
            string dll = Path.Combine(dir, "stubs", "BFOnlineServer", "bin", "Debug", "net10.0", "BFOnlineServer.dll");

            var start = new ProcessStartInfo("dotnet", "\"" + dll + "\" --urls " + Url)
            {
                UseShellExecute = false,
                RedirectStandardOutput = true,
                RedirectStandardError = true,
            };
            start.EnvironmentVariables["BFONLINE_DATA"] = _data;
            _process = Process.Start(start);
            _process.OutputDataReceived += (s, e) => { };
            _process.ErrorDataReceived += (s, e) => { };
            _process.BeginOutputReadLine();
            _process.BeginErrorReadLine();

            for (var until = DateTime.Now.AddSeconds(60); ; System.Threading.Thread.Sleep(200))
            {
                try
                {
                    using (var client = new WebClient()) client.DownloadString(Url + "/api/user/ping");
                    break;
                }
                catch (WebException) when (DateTime.Now < until && !_process.HasExited) { }
            }
        }

        /// <summary>A client as the program makes it: pointed at the server, logged in when asked.</summary>
        public WebApiClientClass Client(string user = null, string password = null, string serial = null)
        {
            var api = new WebApiClientClass();
            api.ApiUrl = Url;
            if (user != null && !api.ValidateUserLogin("<CLIENT_ID>", "<CLIENT_SECRET>", user, password, "BatchFlow", true, ""))
                throw new InvalidOperationException("login failed");
            if (serial != null && !api.ValidateCompanyLogin(serial)) throw new InvalidOperationException("company login failed");
            return api;
        }

        public void Dispose()
        {
            try { if (!_process.HasExited) { _process.Kill(); _process.WaitForExit(); } } catch (InvalidOperationException) { }
            // The client's connections to the server close now; their timers settle before the test
            // AppDomain unloads (Mono hangs unloading a domain while its timer thread reorders timers).
            System.Threading.Thread.Sleep(250);
            _process.Dispose();
            try { Directory.Delete(_data, true); } catch (IOException) { }
        }
    }
}
