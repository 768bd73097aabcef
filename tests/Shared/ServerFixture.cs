using System;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using Syveza;

namespace Syveza.Tests.Shared
{
    /// <summary>
    /// Starts the server stand-in (stubs/BFOnlineServer) on a free loopback port with fresh seed data,
    /// signs the shared session in to it, and stops it afterwards.
    /// </summary>
    public sealed class ServerFixture : IDisposable
    {
        private readonly Process _process;
        private readonly string _data = Path.Combine(Path.GetTempPath(), "bfonline-tests-" + Guid.NewGuid().ToString("N"));

        public string Url { get; }

        /// <summary>The stand-in's data folder (its databases, and the mails it sends in mail/).</summary>
        public string Data => _data;

        public ServerFixture()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            Url = "http://127.0.0.1:" + port;

            string dir = Path.GetDirectoryName(typeof(ServerFixture).Assembly.Location);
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

        /// <summary>
        /// Logs Anna in and opens the company as the login and company selection forms do: the API
        /// address from bfonlineserver.txt, the user token, the company token, the company's database,
        /// its user and configuration.
        /// </summary>
        public Session SignIn(string serial = "10001")
        {
            var s = SharedSession.Session;
            // A session starts logged out, as 010 leaves it: nothing cached from a test before.
            s.Invoices.ClearAllCache();
            s.UseApiCalls = false;
            s.Documents.LocalUserAppDataPath = Directory.CreateDirectory(Path.Combine(_data, "app")).FullName;
            File.WriteAllText(Path.Combine(s.Documents.LocalUserAppDataPath, "bfonlineserver.txt"), Url + "\r\n1");
            s.ApiClient.ApiUrl = s.Configuration.GetConnectionString();
            if (!s.ApiClient.ValidateUserLogin("<SYSTEM_USER>", "<SYSTEM_USER_PASSWORD>", "anna@nordlys.example", "Anna-2024!", "BatchFlow", true, ""))
                throw new InvalidOperationException("login failed");
            var user = s.Users.GetByLogin("anna@nordlys.example");
            if (!s.ApiClient.ValidateCompanyLogin(serial)) throw new InvalidOperationException("company login failed");
            s.Invoices.CurrentDatabase = s.Invoices.GetDatabase(serial);
            s.Configuration.ClearCache();
            s.Translate.Language = "";
            s.Translate.Language = user.LanguageKey;
            s.Users.CurrentUser = s.Users.GetCompanyUserById(user.Id);
            s.Users.CurrentUser.UserInfo = user;
            s.Configuration.Check();
            return s;
        }

        public void Dispose()
        {
            try { if (!_process.HasExited) { _process.Kill(); _process.WaitForExit(); } } catch (InvalidOperationException) { }
            _process.Dispose();
            try { Directory.Delete(_data, true); } catch (IOException) { }
        }
    }

    /// <summary>
    /// A test class whose every test has a server stand-in of its own with fresh data and Anna signed in
    /// to its company; after the test the shared session is signed out with no language, as the other
    /// tests of the assembly find it, and the server stopped.
    /// </summary>
    public abstract class SignedInTests : IDisposable
    {
        protected readonly ServerFixture _server = new ServerFixture();
        protected Session _session;

        protected SignedInTests()
        {
            _session = _server.SignIn();
        }

        public virtual void Dispose()
        {
            _session.Invoices.ClearAllCache();
            _session.Users.CurrentUser = null;
            _session.Translate.Language = "";
            _server.Dispose();
        }
    }
}
