// Stand-in for the BFOnline API's files of the accounting lines: "Document/{id}/AttachFileToLine" (016
// AttachFileToLine sends the form file "fileData" and the query's lineId). The file becomes a document of the
// line (Documents.ItemId is the line's id), kept in Documents.FileData and laid in the company's FTP document
// folder (DocumentFolder.cs) under its archive name, where the program fetches it; HasLineFile and
// GetDocumentLineFile (Data/routes.sql) read it back.
using System.Text.RegularExpressions;

namespace BFOnlineServer;

static class LineFiles
{
    static readonly Regex Attach = new(@"^api/Document/[^/]+/AttachFileToLine$", RegexOptions.IgnoreCase);

    /// <summary>Stores a line's file; false for any other path.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, string serial, string dataDir)
    {
        if (!HttpMethods.IsPost(ctx.Request.Method) || !Attach.IsMatch(path)) return false;
        var file = ctx.Request.HasFormContentType ? (await ctx.Request.ReadFormAsync()).Files["fileData"] : null;
        if (file == null || !Guid.TryParse(values.GetValueOrDefault("lineId") as string, out var line)) { ctx.Response.StatusCode = 400; return true; }
        var data = new MemoryStream();
        await file.CopyToAsync(data);
        var id = Guid.NewGuid();
        var name = id + Path.GetExtension(file.FileName);
        using (var c = store.OpenCompany(serial))
            store.Run(c, "INSERT INTO Documents (Id, ItemId, Created, Filename, OrgFilename, Uploader, FileData) VALUES (@id, @line, getdate(), @name, @org, @CurrentLogin, @data)",
                new Dictionary<string, object>(values, StringComparer.OrdinalIgnoreCase)
                { ["id"] = id.ToString(), ["line"] = line.ToString(), ["name"] = name, ["org"] = Path.GetFileName(file.FileName), ["data"] = data.ToArray() });
        File.WriteAllBytes(Path.Combine(dataDir, "documents", name), data.ToArray());
        ctx.Response.ContentType = "application/json";
        await ctx.Response.WriteAsync("[]");
        return true;
    }
}
