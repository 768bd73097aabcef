// Stand-in for the maker's update server, from which the program's updater (015 AppUpdateXml,
// AppUpdateDownloadForm) reads update.xml and fetches the update package: both are files in the
// "update" folder of the stand-in's data folder, served under /update/. The first start makes that
// folder from Data/update: the package is zipped from Data/update/package, update.xml is written with
// the package's address on this server and its MD5, and the server setting UpdateUrl (which
// Customer/GetUpdateUrl answers) is pointed at that update.xml, on the address the port setting gives.
using System.IO.Compression;
using System.Security.Cryptography;
using System.Xml.Linq;

namespace BFOnlineServer;

static class Update
{
    public static void Use(WebApplication app, Store store, string dataDir, string urls)
    {
        var folder = Path.Combine(dataDir, "update");
        if (!Directory.Exists(folder)) Publish(store, folder, urls.Split(';')[0].TrimEnd('/'));
        app.MapGet("/update/{file}", (string file) =>
        {
            var path = Path.Combine(folder, Path.GetFileName(file));
            return File.Exists(path) ? Results.File(path, path.EndsWith(".xml") ? "application/xml" : "application/zip") : Results.NotFound();
        });
    }

    static void Publish(Store store, string folder, string server)
    {
        var from = Path.Combine(AppContext.BaseDirectory, "Data", "update");
        Directory.CreateDirectory(folder);
        var xml = XDocument.Load(Path.Combine(from, "update.xml"));
        foreach (var update in xml.Root.Elements("update"))
        {
            var package = Path.Combine(folder, (string)update.Element("fileName"));
            ZipFile.CreateFromDirectory(Path.Combine(from, "package"), package);
            update.Element("url").Value = server + "/update/" + Path.GetFileName(package);
            using var stream = File.OpenRead(package);
            update.Element("md5").Value = Convert.ToHexString(MD5.HashData(stream)).ToLowerInvariant();
        }
        xml.Save(Path.Combine(folder, "update.xml"));
        using var c = store.OpenServer();
        store.Run(c, "UPDATE ServerConfiguration SET KeyValue = @url WHERE KeyName = 'UpdateUrl'",
            new Dictionary<string, object> { ["url"] = server + "/update/update.xml" });
    }
}
