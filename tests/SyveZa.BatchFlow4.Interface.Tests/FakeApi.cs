using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    /// <summary>
    /// A web API on 127.0.0.1 for the tests: answers "METHOD path" with the JSON it was given
    /// (404 otherwise) and records every request with its body.
    /// </summary>
    public sealed class FakeApi : IDisposable
    {
        public readonly Dictionary<string, string> Routes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        public readonly List<string> Requests = new List<string>();
        public readonly string Url;
        private readonly HttpListener _listener = new HttpListener();

        public FakeApi()
        {
            Url = "http://127.0.0.1:" + FreePort() + "/";
            _listener.Prefixes.Add(Url);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public static int FreePort()
        {
            var socket = new TcpListener(IPAddress.Loopback, 0);
            socket.Start();
            int port = ((IPEndPoint)socket.LocalEndpoint).Port;
            socket.Stop();
            return port;
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); } catch (Exception) { return; }
                string key = context.Request.HttpMethod + " " + context.Request.Url.AbsolutePath.TrimEnd('/');
                string body = new StreamReader(context.Request.InputStream).ReadToEnd();
                lock (Requests) Requests.Add(key + (body.Length > 0 ? " " + body : ""));
                string answer;
                lock (Routes) Routes.TryGetValue(key, out answer);
                context.Response.StatusCode = answer == null ? 404 : 200;
                byte[] bytes = Encoding.UTF8.GetBytes(answer ?? "");
                context.Response.ContentType = "application/json";
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            _listener.Close();
        }
    }
}
