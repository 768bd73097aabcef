// Stand-in for two outside services the tools area reaches through the BFOnline API's address:
// Pleo's expense import behind "api/Pleo/UploadFile" (016 PleoUploadFile sends a zipped Pleo export as
// the form file "fileData"; the service takes a zip archive and keeps it), and the download host of the
// remote-support program that Help > Remote support fetches from SUPPORT_LINK (it serves the
// stubs/SupportTool stand-in).
using System.IO.Compression;

namespace BFOnlineServer;

static class Tools
{
    /// <summary>Answers a Pleo upload or the support-program download; false for any other path.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, string serial)
    {
        if (HttpMethods.IsGet(ctx.Request.Method) && path.Equals("support/SupportTool.exe", StringComparison.OrdinalIgnoreCase))
        {
            var dir = AppContext.BaseDirectory;
            while (dir != null && !Directory.Exists(Path.Combine(dir, "stubs", "SupportTool"))) dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar));
            var exe = dir == null ? null : Path.Combine(dir, "stubs", "SupportTool", "bin", "Debug", "SupportTool.exe");
            if (exe == null || !File.Exists(exe)) { ctx.Response.StatusCode = 404; return true; }
            ctx.Response.ContentType = "application/octet-stream";
            await ctx.Response.SendFileAsync(exe);
            return true;
        }
        if (!HttpMethods.IsPost(ctx.Request.Method) || !path.Equals("api/Pleo/UploadFile", StringComparison.OrdinalIgnoreCase)) return false;
        if (serial == null) { ctx.Response.StatusCode = 401; return true; }
        var file = ctx.Request.HasFormContentType ? (await ctx.Request.ReadFormAsync()).Files["fileData"] : null;
        var data = new MemoryStream();
        if (file != null) await file.CopyToAsync(data);
        int entries;
        try
        {
            data.Position = 0;
            using var zip = new ZipArchive(data, ZipArchiveMode.Read, leaveOpen: true);
            entries = zip.Entries.Count;
        }
        catch (InvalidDataException)
        {
            ctx.Response.StatusCode = 400;
            await ctx.Response.WriteAsync("PLEO_UPLOAD_NOT_A_ZIP");
            return true;
        }
        using (var c = store.OpenCompany(serial))
            store.Run(c, "INSERT INTO PleoUploads (Created, UserLogin, FileName, Entries, FileData) VALUES (getdate(), @CurrentLogin, @name, @entries, @data)",
                new Dictionary<string, object>(values, StringComparer.OrdinalIgnoreCase) { ["name"] = file.FileName, ["entries"] = entries, ["data"] = data.ToArray() });
        await ctx.Response.WriteAsync("true");
        return true;
    }
}
