using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading.Tasks;
using System.Xml.Serialization;
using Newtonsoft.Json.Linq;

namespace Syveza.Tests.Shared
{
    /// <summary>
    /// A stand-in for the web API on 127.0.0.1 for the C# tests of parts on 004: /token answers a
    /// token, Document/ExecuteDB and ExecuteServerDB answer the DataSet set for the procedure (none:
    /// a DataSet without tables), other routes the JSON set for their path; request bodies are kept.
    /// </summary>
    public sealed class FakeApi
    {
        public static readonly FakeApi Instance = new FakeApi();
        public readonly string Url;
        public readonly List<string> Bodies = new List<string>();
        public readonly Dictionary<string, DataSet> Answers = new Dictionary<string, DataSet>(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, string> Json = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly HttpListener _listener = new HttpListener();

        private FakeApi()
        {
            var probe = new System.Net.Sockets.TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            Url = "http://127.0.0.1:" + ((IPEndPoint)probe.LocalEndpoint).Port + "/";
            probe.Stop();
            _listener.Prefixes.Add(Url);
            _listener.Start();
            Task.Run(() => Serve());
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                var ctx = _listener.GetContext();
                string body = new StreamReader(ctx.Request.InputStream).ReadToEnd();
                lock (Bodies) Bodies.Add(body);
                string path = ctx.Request.Url.AbsolutePath, answer = "";
                if (path.EndsWith("/token"))
                    answer = "{\"access_token\":\"t\",\"token_type\":\"bearer\",\"userLogin\":\"tester\"}";
                else if (path.EndsWith("/Document/ExecuteDB") || path.EndsWith("/Document/ExecuteServerDB"))
                {
                    DataSet ds;
                    if (!Answers.TryGetValue(JObject.Parse(body)["SpName"].ToString(), out ds)) ds = new DataSet("EMPTY");
                    var w = new StringWriter();
                    new XmlSerializer(typeof(DataSet)).Serialize(w, ds);
                    answer = w.ToString();
                }
                else if (!Json.TryGetValue(path.Substring(path.IndexOf("/api/") + 5), out answer))
                    ctx.Response.StatusCode = 404;
                var bytes = Encoding.UTF8.GetBytes(answer ?? "");
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
        }

        /// <summary>The ExecuteDB/ExecuteServerDB requests made for this procedure.</summary>
        public List<JObject> Calls(string spName)
        {
            lock (Bodies) return Bodies.Where(b => b.Contains("\"SpName\":\"" + spName + "\"")).Select(JObject.Parse).ToList();
        }

        /// <summary>A one-table DataSet with the given columns and rows.</summary>
        public static DataSet Table(string[] columns, params object[][] rows)
        {
            var ds = new DataSet("Result");
            var t = ds.Tables.Add("Table");
            foreach (var c in columns) t.Columns.Add(c);
            foreach (var r in rows) t.Rows.Add(r);
            return ds;
        }

        /// <summary>Signs the shared session in at the fake API, as the company login does.</summary>
        public static Session SignIn()
        {
            var s = SharedSession.Session;
            s.UseApiCalls = true;
            s.Invoices.CurrentDatabase = new Entities.ServerDatabase("S1", "Test", "", "", "", "INVOICE", ref s);
            s.Users.CurrentUser = new BFOnline.Library.DTO.CompanyUser { Id = Guid.NewGuid(), UserLogin = "tester", UserInfo = new BFOnline.Library.DTO.User { Login = "tester" } };
            new Entities.Database(ref s).Userlogin4("S1", "tester", "pw", Instance.Url);
            return s;
        }
    }
}
