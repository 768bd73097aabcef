// Stand-in for the BFOnline API's custom lists ("CustomList/..." routes, e.g. the accounting lines
// of the "Kontering" profile), as 016 WebApiClientClass calls them. A list profile is a row of
// ListProfiles (SelectSQL, UpSertProc, DeleteProc) with its ListColumns (DefaultValue, Mandatory,
// LookupListSQL, ValidateSQL); the lines are what those statements read and write. A typed field's
// mappings ("MenuTree/GetFieldMapping") are its rows of ListColumnMappings.
using System.Data;
using System.Text.Json;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace BFOnlineServer;

static class CustomLists
{
    static readonly Regex Lines = new(@"^api/CustomList/([^/]+)/GetLines$", RegexOptions.IgnoreCase);
    static readonly Regex Save = new(@"^api/CustomList/([^/]+?)\s*/(AddLine|UpdateLine/[^/]*)$", RegexOptions.IgnoreCase);
    static readonly Regex Validate = new(@"^api/CustomList/([^/]+)/ValidateRow/[^/]*/[^/]*$", RegexOptions.IgnoreCase);
    static readonly Regex Delete = new(@"^api/CustomList/([^/]+)/Delete/([^/]+)$", RegexOptions.IgnoreCase);
    static readonly Regex Combo = new(@"^api/CustomList/([^/]+)/GetComboData/([^/]+)$", RegexOptions.IgnoreCase);
    static readonly Regex Mapping = new(@"^api/MenuTree/GetFieldMapping$", RegexOptions.IgnoreCase);

    /// <summary>Answers a custom-list request; false when the path is none of these.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, string serial)
    {
        Match m;
        DataSet answer = null;
        object json = null;
        if ((m = Lines.Match(path)).Success)
        {
            using var c = store.OpenCompany(serial);
            var profile = Profile(store, c, "Name", values.GetValueOrDefault("profile"));
            var sql = Regex.Replace((string)profile["SelectSQL"], @"'?\$ObjectId\$'?", "@ObjectId", RegexOptions.IgnoreCase);
            answer = store.Run(c, TSql.ToSqlite(sql), new Dictionary<string, object> { ["ObjectId"] = m.Groups[1].Value });
            foreach (DataColumn col in answer.Tables[0].Columns) col.ColumnName = col.ColumnName.ToLowerInvariant();
        }
        else if ((m = Combo.Match(path)).Success)
        {
            using var c = store.OpenCompany(serial);
            var column = Column(store, c, m.Groups[1].Value, m.Groups[2].Value);
            answer = store.Run(c, TSql.ToSqlite((string)column["LookupListSQL"]), new Dictionary<string, object>());
            foreach (DataColumn col in answer.Tables[0].Columns) col.ColumnName = col.ColumnName.ToLowerInvariant();
        }
        else if ((m = Save.Match(path)).Success)
        {
            using var c = store.OpenCompany(serial);
            var profile = Profile(store, c, "Id", m.Groups[1].Value);
            store.Run(c, store.Procs[(string)profile["UpSertProc"]].Sql, Fields(values));
            json = true;
        }
        else if ((m = Delete.Match(path)).Success)
        {
            using var c = store.OpenCompany(serial);
            var profile = Profile(store, c, "Id", m.Groups[1].Value);
            store.Run(c, store.Procs[(string)profile["DeleteProc"]].Sql, new Dictionary<string, object> { ["Id"] = m.Groups[2].Value });
            json = true;
        }
        else if ((m = Validate.Match(path)).Success)
        {
            using var c = store.OpenCompany(serial);
            json = ValidateRow(store, c, m.Groups[1].Value, Fields(values));
        }
        else if (Mapping.IsMatch(path))
        {
            using var c = store.OpenCompany(serial);
            json = FieldMapping(store, c, values);
        }
        else return false;

        if (answer != null)
        {
            ctx.Response.ContentType = "application/xml; charset=utf-8";
            await ctx.Response.WriteAsync(Store.ToXml(answer));
        }
        else
        {
            ctx.Response.ContentType = "application/json; charset=utf-8";
            await ctx.Response.WriteAsync(JsonSerializer.Serialize(json));
        }
        return true;
    }

    static DataRow Profile(Store store, SqliteConnection c, string key, object value)
    {
        var t = store.Run(c, $"SELECT Id, Name, SelectSQL, UpSertProc, DeleteProc FROM ListProfiles WHERE {key} = @v COLLATE NOCASE",
            new Dictionary<string, object> { ["v"] = value?.ToString().Trim() }).Tables[0];
        if (t.Rows.Count == 0) throw new InvalidOperationException("No list profile " + value);
        return t.Rows[0];
    }

    static DataRow Column(Store store, SqliteConnection c, string profile, string column)
    {
        var t = store.Run(c, @"SELECT lc.* FROM ListColumns lc JOIN ListProfiles p ON p.Id = lc.ListProfileId
                                WHERE p.Name = @profile COLLATE NOCASE AND lc.Columnname = @column COLLATE NOCASE",
            new Dictionary<string, object> { ["profile"] = profile, ["column"] = column }).Tables[0];
        if (t.Rows.Count == 0) throw new InvalidOperationException("No list column " + column);
        return t.Rows[0];
    }

    /// <summary>The line's fields by name (the body's Fields list), with its Id and ItemId.</summary>
    static Dictionary<string, object> Fields(Dictionary<string, object> values)
    {
        var fields = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        if (values.GetValueOrDefault("Fields") is string text)
            foreach (var f in JsonDocument.Parse(text).RootElement.EnumerateArray())
            {
                var v = f.GetProperty("Value");
                fields[f.GetProperty("Name").GetString()] = v.ValueKind switch
                {
                    JsonValueKind.String => v.GetString(),
                    JsonValueKind.Number => v.GetDouble(),
                    JsonValueKind.True => 1L,
                    JsonValueKind.False => 0L,
                    _ => null,
                };
            }
        foreach (var key in new[] { "Id", "ItemId" })
            if (values.GetValueOrDefault(key) is string s && (!fields.TryGetValue(key, out var v) || v == null)) fields[key] = s;
        return fields;
    }

    /// <summary>
    /// A mandatory column must hold a value, and a column's ValidateSQL ($Column$ stands for a
    /// field of the line) must find a row. Each failing column gives one result.
    /// </summary>
    static List<object> ValidateRow(Store store, SqliteConnection c, string profileId, Dictionary<string, object> fields)
    {
        var errors = new List<object>();
        var columns = store.Run(c, "SELECT Columnname, mandatory, ValidateSQL FROM ListColumns WHERE ListProfileId = @p",
            new Dictionary<string, object> { ["p"] = profileId }).Tables[0];
        foreach (DataRow col in columns.Rows)
        {
            string name = (string)col["Columnname"];
            var value = fields.GetValueOrDefault(name);
            bool empty = value == null || value.ToString().Length == 0;
            string error = null;
            if ((bool)col["mandatory"] && empty) error = "CustomList_Column_Validation_Mandatory_Error";
            else if (!empty && col["ValidateSQL"] is string sql && sql.Length > 0)
            {
                if (RunWithFields(store, c, sql, fields).Rows.Count == 0) error = "ACCOUNTING_VALUE_NOT_ALLOWED_IN_COLUMN";
            }
            if (error != null) errors.Add(new { Name = name.ToLowerInvariant(), Value = value, ErrorMessage = error });
        }
        return errors;
    }

    /// <summary>
    /// The values mapped from a typed field: for each mapping of the list column of that name, its GetValueSQL
    /// (fields sent as $Column$) gives the GetValueColumn of its first row for the destination column.
    /// </summary>
    static object FieldMapping(Store store, SqliteConnection c, Dictionary<string, object> values)
    {
        var fields = Fields(values);
        var mapped = new List<object>();
        var mappings = store.Run(c, @"SELECT d.Columnname, m.GetValueSQL, m.GetValueColumn FROM ListColumnMappings m
                                       JOIN ListColumns s ON s.Id = m.ListColumnId JOIN ListColumns d ON d.Id = m.DestinationColumn
                                      WHERE s.Columnname = @name COLLATE NOCASE",
            new Dictionary<string, object> { ["name"] = values.GetValueOrDefault("FieldName") }).Tables[0];
        foreach (DataRow map in mappings.Rows)
        {
            var found = RunWithFields(store, c, (string)map["GetValueSQL"], fields);
            if (found.Rows.Count > 0) mapped.Add(new { Name = (string)map["Columnname"], Value = found.Rows[0][(string)map["GetValueColumn"]].ToString() });
        }
        return new { DocumentId = values.GetValueOrDefault("DocumentId"), FieldName = values.GetValueOrDefault("FieldName"),
                     FieldValue = values.GetValueOrDefault("FieldValue"), fields = mapped };
    }

    /// <summary>A column's SQL run with $Column$ standing for a field of the line.</summary>
    static DataTable RunWithFields(Store store, SqliteConnection c, string sql, Dictionary<string, object> fields)
    {
        var args = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        sql = Regex.Replace(sql, @"'?\$(\w+)\$'?", p => { args["f_" + p.Groups[1].Value] = fields.GetValueOrDefault(p.Groups[1].Value)?.ToString(); return "@f_" + p.Groups[1].Value; });
        return store.Run(c, TSql.ToSqlite(sql), args).Tables[0];
    }
}
