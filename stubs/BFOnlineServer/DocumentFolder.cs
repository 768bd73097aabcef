// Stand-in for the BFOnline document archive that a company reaches over FTP (004 FTPEngineType.EnterpriseDT:
// FTPCONNECTION_ENGINE 0, USE_API_FILETRANSFER not 1): an FTP server (FubarDev.FtpServer) on 127.0.0.1 serving
// the folder "documents" in the data folder. At start each such company's FTPAddress and BaseFolder point at it,
// and the documents it holds in Documents.FileData are laid in the folder under their archive names. Also the
// company's integrations (ERP export) as its token carries them.
using System.Data;
using System.Net;
using System.Security.Claims;
using FubarDev.FtpServer;
using FubarDev.FtpServer.AccountManagement;
using FubarDev.FtpServer.FileSystem.DotNet;

namespace BFOnlineServer;

static class DocumentFolder
{
    /// <summary>Starts the FTP server (port: BFONLINE_FTP_PORT, else any free one) and points the FTP companies at it.</summary>
    public static void Serve(Store store, string dataDir)
    {
        var root = Directory.CreateDirectory(Path.Combine(dataDir, "documents")).FullName;
        var services = new ServiceCollection();
        services.Configure<DotNetFileSystemOptions>(o => o.RootPath = root);
        services.Configure<FtpServerOptions>(o =>
        {
            o.ServerAddress = IPAddress.Loopback.ToString();
            o.Port = int.TryParse(Environment.GetEnvironmentVariable("BFONLINE_FTP_PORT"), out var p) ? p : 0;
        });
        services.AddFtpServer(b => b.UseDotNetFileSystem());
        services.AddSingleton<IMembershipProvider, Accounts>();
        var ftp = services.BuildServiceProvider().GetRequiredService<IFtpServer>();
        var started = new TaskCompletionSource<int>();
        ftp.ListenerStarted += (s, e) => started.TrySetResult(e.Port);
        ftp.StartAsync(CancellationToken.None).Wait();
        var address = IPAddress.Loopback + ":" + started.Task.Result;

        // The program's test of the FTP connection mode fetches this file.
        File.WriteAllText(Path.Combine(root, "micro.data"), "micro");
        List<string> serials;
        using (var s = store.OpenServer())
            serials = store.Run(s, "SELECT Serial FROM Customers", new Dictionary<string, object>()).Tables[0].Rows.Cast<DataRow>().Select(r => (string)r[0]).ToList();
        foreach (var serial in serials.Where(store.CompanyExists))
        {
            using var c = store.OpenCompany(serial);
            var values = new Dictionary<string, object> { ["address"] = address, ["folder"] = "ftp://" + address + "/" };
            var usesFtp = store.Run(c, @"SELECT 1 FROM Configuration e LEFT JOIN Configuration a ON a.KeyName = 'USE_API_FILETRANSFER'
                 WHERE e.KeyName = 'FTPCONNECTION_ENGINE' AND e.KeyValue = '0' AND coalesce(a.KeyValue, '') <> '1'", values).Tables[0].Rows.Count > 0;
            if (!usesFtp) continue;
            store.Run(c, "UPDATE Configuration SET KeyValue = @address WHERE KeyName = 'FTPAddress'; UPDATE Configuration SET KeyValue = @folder WHERE KeyName = 'BaseFolder';", values);
            foreach (DataRow d in store.Run(c, "SELECT Filename, FileData FROM Documents WHERE FileData IS NOT NULL", values).Tables[0].Rows)
            {
                var file = Path.Combine(root, Path.GetFileName((string)d["Filename"]));
                if (!File.Exists(file)) File.WriteAllBytes(file, (byte[])d["FileData"]);
            }
        }
        Console.WriteLine($"FTP document folder {root} on {address}");
    }

    /// <summary>The company's integrations as the token carries them (016 TokenData.customerIntegrations): a JSON list of
    /// [integration type, document type] pairs, or null for none.</summary>
    public static string Integrations(Store store, string serial)
    {
        if (string.IsNullOrEmpty(serial)) return null;
        using var s = store.OpenServer();
        var rows = store.Run(s, "SELECT i.IntegrationType, i.DocumentType FROM CustomerIntegrations i JOIN Customers c ON c.Id = i.CustomerId WHERE c.Serial = @serial",
            new Dictionary<string, object> { ["serial"] = serial }).Tables[0].Rows.Cast<DataRow>().ToList();
        return rows.Count == 0 ? null : "[" + string.Join(",", rows.Select(r => "[" + r[0] + "," + r[1] + "]")) + "]";
    }

    /// <summary>Signs in whoever the company's settings name (BaseFolderUid/BaseFolderPwd and the mode test's user).</summary>
    sealed class Accounts : IMembershipProvider
    {
        public Task<MemberValidationResult> ValidateUserAsync(string username, string password) =>
            Task.FromResult(new MemberValidationResult(MemberValidationStatus.AuthenticatedUser,
                new ClaimsPrincipal(new ClaimsIdentity(new[] { new Claim(ClaimTypes.Name, username) }, "ftp"))));
    }
}
