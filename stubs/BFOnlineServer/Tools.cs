// Stand-in for two outside services the tools area reaches through the BFOnline API's address:
// Pleo's expense import behind "api/Pleo/UploadFile" (016 PleoUploadFile sends a zipped Pleo export as
// the form file "fileData"; the service takes a zip archive and keeps it), and the download host of the
// remote-support program that Help > Remote support fetches from SUPPORT_LINK (it serves the
// stubs/SupportTool stand-in). And SQL Server's INFORMATION_SCHEMA views (TABLES, COLUMNS, ROUTINES),
// which the support menu's Db Explorer reads through p_execute: tables and columns of the company's
// database, and the stand-in's procedures.
using System.Data;
using System.IO.Compression;
using System.Text.Json;
using System.Text.RegularExpressions;

namespace BFOnlineServer;

static class Tools
{
    /// <summary>Answers an INFORMATION_SCHEMA query, a Pleo upload or the support-program download; false for any other request.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, string serial)
    {
        if (serial != null && path.Equals("api/Document/ExecuteDB", StringComparison.OrdinalIgnoreCase) && InformationSchema(values) is string sql)
        {
            DataSet ds;
            using (var c = store.OpenCompany(serial))
            {
                store.Run(c, @"CREATE TEMP VIEW information_schema_tables AS
                    SELECT 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.sqlite_master
                     WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%';
                  CREATE TEMP VIEW information_schema_columns AS
                    SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION,
                           lower(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END) AS DATA_TYPE
                      FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table', 'view') AND m.name NOT LIKE 'sqlite%';
                  CREATE TEMP TABLE information_schema_routines (SPECIFIC_NAME NVARCHAR(200), ROUTINE_DEFINITION NVARCHAR(4000));", new Dictionary<string, object>());
                foreach (var proc in store.Procs.Values.Where(p => !p.Server))
                    store.Run(c, "INSERT INTO temp.information_schema_routines VALUES (@name, @sql)", new Dictionary<string, object> { ["name"] = proc.Name, ["sql"] = proc.Sql.Trim() });
                ds = store.Run(c, TSql.ToSqlite(Regex.Replace(sql, @"\binformation_schema\.(\w+)", "temp.information_schema_$1", RegexOptions.IgnoreCase)), values);
            }
            if (ds.Tables.Count == 0) ds.Tables.Add("Table");
            ctx.Response.ContentType = "application/xml; charset=utf-8";
            await ctx.Response.WriteAsync(Store.ToXml(ds));
            return true;
        }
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

    /// <summary>The SQL of a p_execute call that reads INFORMATION_SCHEMA, else null.</summary>
    static string InformationSchema(Dictionary<string, object> values)
    {
        if (values.GetValueOrDefault("SpName") as string != "p_execute" || values.GetValueOrDefault("Parameters") is not string parameters) return null;
        using var doc = JsonDocument.Parse(parameters);
        var sql = doc.RootElement.EnumerateArray().Where(p => p.GetProperty("parameterName").GetString()?.TrimStart('@') == "SQL")
            .Select(p => p.GetProperty("Value").GetString()).FirstOrDefault();
        return sql != null && sql.Contains("information_schema.", StringComparison.OrdinalIgnoreCase) ? sql : null;
    }
}
