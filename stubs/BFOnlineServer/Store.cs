// Stand-in for the BFOnline SQL Server databases: the server database and one database per company,
// kept as SQLite files. Procedures are SQL text from Data/procs.sql (and procs.AREA.sql); every answer is built as a
// DataSet whose column types come from the declared SQL Server types of the tables.
using System.Data;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Serialization;
using Microsoft.Data.Sqlite;

namespace BFOnlineServer;

sealed class Proc
{
    public string Name;
    public bool Server;                                   // runs on the server database
    public List<(string Name, string Type)> Parameters = new();
    public string Sql;
}

sealed class ApiRoute
{
    public string Method, Template, Kind, Db;
    public string Sql;
    public Regex Pattern;
    public List<string> Names = new();
}

sealed class Store
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

    readonly string _scripts;
    readonly string _data;
    public readonly Dictionary<string, Proc> Procs = new(StringComparer.OrdinalIgnoreCase);
    public readonly List<ApiRoute> Routes = new();

    public Store(string scriptDir, string dataDir)
    {
        _scripts = scriptDir;
        _data = dataDir;
        Directory.CreateDirectory(_data);
        LoadProcs(Script("procs"));
        LoadRoutes(Script("routes"));
        if (!File.Exists(ServerFile)) Seed();
    }

    /// <summary>NAME.sql, then each area's NAME.AREA.sql in name order, as one text.</summary>
    string Script(string name) => string.Join("\n", new[] { Path.Combine(_scripts, name + ".sql") }
        .Concat(Directory.GetFiles(_scripts, name + ".*.sql").OrderBy(f => f, StringComparer.Ordinal)).Select(File.ReadAllText));

    string ServerFile => Path.Combine(_data, "server.db");
    string CompanyFile(string serial) => Path.Combine(_data, "company-" + Regex.Replace(serial ?? "", "[^A-Za-z0-9_-]", "") + ".db");

    // ---------------------------------------------------------------- connections

    public SqliteConnection OpenServer() => Open(ServerFile, null);

    /// <summary>The company database, with the server database attached as "srv".</summary>
    public SqliteConnection OpenCompany(string serial)
    {
        var file = CompanyFile(serial);
        if (!File.Exists(file)) throw new InvalidOperationException("No database for serial " + serial);
        return Open(file, ServerFile);
    }

    public bool CompanyExists(string serial) => File.Exists(CompanyFile(serial));

    SqliteConnection Open(string file, string attach)
    {
        var c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Pooling = false }.ToString());
        c.Open();
        // Names the callers' T-SQL uses.
        c.CreateFunction("newid", () => Guid.NewGuid().ToString());
        // getdate gives text in DateFormat in this stub, unlike SQL Server, where GETDATE returns
        // a datetime value.
        c.CreateFunction("getdate", () => DateTime.Now.ToString(DateFormat, Inv));
        c.CreateFunction("len", (string s) => s == null ? (long?)null : s.TrimEnd().Length);
        c.CreateFunction("left", (string s, long n) => s == null ? null : s.Substring(0, (int)Math.Min(n, s.Length)));
        c.CreateFunction("right", (string s, long n) => s == null ? null : s.Substring(s.Length - (int)Math.Min(n, s.Length)));
        c.CreateFunction("year", (string d) => ParseDate(d)?.Year);
        c.CreateFunction("month", (string d) => ParseDate(d)?.Month);
        c.CreateFunction("day", (string d) => ParseDate(d)?.Day);
        // DATEDIFF(day, a, b), as TSql writes it: the day boundaries crossed from a to b.
        c.CreateFunction("datediff", (string a, string b) => (ParseDate(b)?.Date - ParseDate(a)?.Date)?.Days);
        c.CreateFunction("hashpassword", (string p) => Passwords.Hash(p));
        c.CreateFunction("verifypassword", (string p, string hash) => Passwords.Verify(p, hash));
        // A new Guid where the caller sent none or Guid.Empty.
        c.CreateFunction("idornew", (string id) => string.IsNullOrEmpty(id) || id == Guid.Empty.ToString() ? Guid.NewGuid().ToString() : id);
        // Every call throws InvalidOperationException in this stub, whatever the message. In SQL
        // Server, RAISERROR at severity 10 or lower only sends an informational message, and
        // higher severities reach a SqlClient caller as SqlException.
        c.CreateFunction<string, object>("raiseerror", message => throw new InvalidOperationException(message));
        // SQL Server's Database Mail: the mail is written to DATA/mail/ as the other mails are (Account.cs).
        c.CreateFunction("sendmail", (string to, string subject, string body) =>
        {
            Account.Write(_data, "mail", "sendemail-" + Guid.NewGuid().ToString("N")[..8] + ".eml",
                $"From: noreply@batchflow.example\r\nTo: {to}\r\nSubject: {subject}\r\nContent-Type: text/html; charset=utf-8\r\n\r\n{body}\r\n");
            return to;
        });
        using (var cmd = c.CreateCommand())
        {
            cmd.CommandText = "PRAGMA busy_timeout = 5000;" + (attach != null ? "ATTACH DATABASE $f AS srv;" : "");
            if (attach != null) cmd.Parameters.AddWithValue("$f", attach);
            cmd.ExecuteNonQuery();
        }
        return c;
    }

    static DateTime? ParseDate(string s) =>
        DateTime.TryParse(s, Inv, DateTimeStyles.None, out var d) ? d : null;

    // ---------------------------------------------------------------- seed

    /// <summary>Builds server.db and one file per company from schema-*.sql and seed.sql (with their areas' files).</summary>
    void Seed()
    {
        var sections = new Dictionary<string, StringBuilder>(StringComparer.OrdinalIgnoreCase);
        string current = null;
        foreach (var line in Script("seed").Split('\n'))
        {
            var m = Regex.Match(line, @"^--\s*database:\s*(\S+)");
            if (m.Success) { current = m.Groups[1].Value; if (!sections.ContainsKey(current)) sections[current] = new StringBuilder(); continue; }
            if (current != null) sections[current].AppendLine(line);
        }
        using (var s = OpenServer())
        {
            Exec(s, Script("schema-server"));
            Exec(s, sections["server"].ToString());
        }
        List<string> serials;
        using (var s = OpenServer())
        using (var cmd = s.CreateCommand())
        {
            cmd.CommandText = "SELECT Serial FROM Customers";
            serials = new();
            using var r = cmd.ExecuteReader();
            while (r.Read()) serials.Add(r.GetString(0));
        }
        var companySchema = Script("schema-company");
        foreach (var serial in serials)
        {
            using var c = Open(CompanyFile(serial), ServerFile);
            c.CreateFunction("readfile", (string name) => File.ReadAllBytes(Path.Combine(_scripts, "files", Path.GetFileName(name))));
            Exec(c, companySchema);
            if (sections.TryGetValue(serial, out var sb)) Exec(c, sb.ToString());
        }
    }

    static void Exec(SqliteConnection c, string sql)
    {
        using var tx = c.BeginTransaction();
        using var cmd = c.CreateCommand();
        cmd.Transaction = tx;
        cmd.CommandText = sql;
        cmd.ExecuteNonQuery();
        tx.Commit();
    }

    // ---------------------------------------------------------------- scripts

    void LoadProcs(string text)
    {
        foreach (var (header, body) in Blocks(text, "proc"))
        {
            // header: p_Name(@A uniqueidentifier, @B nvarchar) [server]
            var m = Regex.Match(header, @"^(\w+)\s*(?:\((.*)\))?\s*(server)?\s*$");
            if (!m.Success) throw new FormatException("Bad proc header: " + header);
            var p = new Proc { Name = m.Groups[1].Value, Server = m.Groups[3].Success, Sql = body };
            foreach (var part in m.Groups[2].Value.Split(',', StringSplitOptions.RemoveEmptyEntries | StringSplitOptions.TrimEntries))
            {
                var bits = part.Split(' ', 2, StringSplitOptions.TrimEntries);
                p.Parameters.Add((bits[0], bits.Length > 1 ? bits[1] : "nvarchar"));
            }
            Procs[p.Name] = p;
        }
    }

    void LoadRoutes(string text)
    {
        foreach (var (header, body) in Blocks(text, "route"))
        {
            // header: GET User/{login}/getuserbylogin object server
            var m = Regex.Match(header, @"^(\S+)\s+(.+?)\s+(list|object|scalar|ok|check|dataset|strings)\s+(\S+)\s*$");
            if (!m.Success) throw new FormatException("Bad route header: " + header);
            var r = new ApiRoute { Method = m.Groups[1].Value, Template = m.Groups[2].Value, Kind = m.Groups[3].Value, Db = m.Groups[4].Value, Sql = body };
            var rx = new StringBuilder("^");
            foreach (var seg in Regex.Split(r.Template.Trim('/'), @"(\{[^}]+\})"))
            {
                if (seg.StartsWith("{")) { r.Names.Add(seg.Trim('{', '}').Split(':')[^1]); rx.Append("([^/]*)"); }
                else rx.Append(Regex.Escape(seg));
            }
            r.Pattern = new Regex(rx.Append("$").ToString(), RegexOptions.IgnoreCase);
            Routes.Add(r);
        }
    }

    static IEnumerable<(string Header, string Body)> Blocks(string text, string word)
    {
        string header = null;
        var body = new StringBuilder();
        foreach (var line in text.Split('\n'))
        {
            var m = Regex.Match(line, @"^--\s*" + word + @"\s+(.+?)\s*$");
            if (m.Success)
            {
                if (header != null) yield return (header, body.ToString());
                header = m.Groups[1].Value;
                body.Clear();
            }
            else if (header != null) body.Append(line).Append('\n');
        }
        if (header != null) yield return (header, body.ToString());
    }

    // ---------------------------------------------------------------- running SQL

    /// <summary>
    /// Runs one or more statements. Every "@Name" in the text is bound: from values (matched without
    /// case and without the "@"), else NULL. Each result set with columns becomes a typed table.
    /// </summary>
    public DataSet Run(SqliteConnection c, string sql, IDictionary<string, object> values)
    {
        var sets = new List<(string[] Names, string[] Decl, List<object[]> Rows)>();
        // The whole batch runs in one transaction in this stub, so an error in any statement
        // undoes the earlier ones when tx is disposed without Commit. In SQL Server's autocommit
        // mode, each statement that succeeded before the error stays committed.
        using (var tx = c.BeginTransaction())
        using (var cmd = c.CreateCommand())
        {
            cmd.Transaction = tx;
            cmd.CommandText = sql;
            foreach (var name in ParameterNames(sql))
            {
                values.TryGetValue(name, out var v);
                cmd.Parameters.AddWithValue("@" + name, v ?? DBNull.Value);
            }
            using (var r = cmd.ExecuteReader())
            {
                do
                {
                    if (r.FieldCount == 0) continue;
                    var names = new string[r.FieldCount];
                    var decl = new string[r.FieldCount];
                    for (int i = 0; i < r.FieldCount; i++) { names[i] = r.GetName(i); decl[i] = SafeDecl(r, i); }
                    var rows = new List<object[]>();
                    while (r.Read())
                    {
                        var row = new object[r.FieldCount];
                        r.GetValues(row);
                        rows.Add(row);
                    }
                    sets.Add((names, decl, rows));
                } while (r.NextResult());
            }
            tx.Commit();
        }
        var ds = new DataSet("NewDataSet");
        foreach (var set in sets) ds.Tables.Add(BuildTable(ds.Tables.Count == 0 ? "Table" : "Table" + ds.Tables.Count, set.Names, set.Decl, set.Rows));
        ds.AcceptChanges();
        return ds;
    }

    static string SafeDecl(SqliteDataReader r, int i)
    {
        try { return r.GetDataTypeName(i); } catch { return null; }
    }

    /// <summary>"@Name" tokens outside string literals, without the "@", distinct without case.</summary>
    public static List<string> ParameterNames(string sql)
    {
        var list = new List<string>();
        bool inString = false;
        for (int i = 0; i < sql.Length; i++)
        {
            char ch = sql[i];
            if (ch == '\'') inString = !inString;
            else if (!inString && ch == '-' && i + 1 < sql.Length && sql[i + 1] == '-') { while (i < sql.Length && sql[i] != '\n') i++; }
            else if (!inString && ch == '@' && i + 1 < sql.Length && (char.IsLetter(sql[i + 1]) || sql[i + 1] == '_'))
            {
                int j = i + 1;
                while (j < sql.Length && (char.IsLetterOrDigit(sql[j]) || sql[j] == '_')) j++;
                var name = sql.Substring(i + 1, j - i - 1);
                if (!list.Contains(name, StringComparer.OrdinalIgnoreCase)) list.Add(name);
                i = j - 1;
            }
        }
        return list;
    }

    // ---------------------------------------------------------------- typing

    /// <summary>The .NET type for a declared SQL Server type name, or null when unknown.</summary>
    public static Type TypeOf(string decl) => decl?.Trim().ToUpperInvariant() switch
    {
        "UNIQUEIDENTIFIER" => typeof(Guid),
        "DATETIME" or "DATE" or "DATETIME2" or "SMALLDATETIME" => typeof(DateTime),
        "BIT" => typeof(bool),
        "DECIMAL" or "MONEY" or "NUMERIC" or "SMALLMONEY" => typeof(decimal),
        "FLOAT" => typeof(double),
        "INT" or "SMALLINT" or "TINYINT" => typeof(int),
        "BIGINT" => typeof(long),
        "VARBINARY" or "IMAGE" => typeof(byte[]),
        "NVARCHAR" or "VARCHAR" or "NCHAR" or "CHAR" or "NTEXT" or "XML" => typeof(string),
        _ => null,   // SQLite's own storage names (INTEGER, REAL, TEXT, BLOB): an expression
    };

    static DataTable BuildTable(string tableName, string[] names, string[] decl, List<object[]> rows)
    {
        var t = new DataTable(tableName);
        var types = new Type[names.Length];
        for (int i = 0; i < names.Length; i++)
        {
            var name = names[i];
            Type type = null;
            // An alias "Name:bit" gives the type of an expression column.
            int colon = name.LastIndexOf(':');
            bool json = false;
            if (colon > 0)
            {
                json = name[(colon + 1)..].Equals("json", StringComparison.OrdinalIgnoreCase);
                type = json ? typeof(string) : TypeOf(name[(colon + 1)..]);
                name = name[..colon];
            }
            type ??= TypeOf(decl[i]) ?? Infer(rows, i);
            types[i] = type;
            var unique = name;
            for (int n = 1; t.Columns.Contains(unique); n++) unique = name + n;
            var col = t.Columns.Add(unique, type);
            if (json) col.ExtendedProperties["json"] = true;
            if (type == typeof(DateTime)) col.DateTimeMode = DataSetDateTime.Unspecified;
        }
        foreach (var row in rows)
        {
            var values = new object[row.Length];
            for (int i = 0; i < row.Length; i++) values[i] = Convert(row[i], types[i]);
            t.Rows.Add(values);
        }
        return t;
    }

    static Type Infer(List<object[]> rows, int i)
    {
        bool any = false, big = false, real = false;
        foreach (var row in rows)
        {
            switch (row[i])
            {
                case null or DBNull: continue;
                case long l: any = true; big |= l > int.MaxValue || l < int.MinValue; break;
                case double: any = true; real = true; break;
                case byte[]: return typeof(byte[]);
                default: return typeof(string);
            }
        }
        if (!any) return typeof(string);
        return real ? typeof(decimal) : big ? typeof(long) : typeof(int);
    }

    public static object Convert(object v, Type t)
    {
        if (v is null or DBNull) return DBNull.Value;
        try
        {
            if (t == typeof(string)) return v is byte[] b ? System.Convert.ToBase64String(b) : System.Convert.ToString(v, Inv);
            if (t == typeof(Guid)) return v is byte[] g && g.Length == 16 ? new Guid(g) : Guid.Parse(v.ToString());
            if (t == typeof(DateTime)) return v is string s ? DateTime.Parse(s, Inv) : DBNull.Value;
            if (t == typeof(bool)) return v is string sb ? sb == "1" || sb.Equals("true", StringComparison.OrdinalIgnoreCase) : System.Convert.ToDouble(v, Inv) != 0;
            if (t == typeof(byte[])) return v as byte[] ?? Encoding.UTF8.GetBytes(v.ToString());
            return System.Convert.ChangeType(v, t, Inv);
        }
        catch (Exception) { return DBNull.Value; }
    }

    // ---------------------------------------------------------------- answers

    /// <summary>What XmlSerializer(typeof(DataSet)) writes: schema, then the diffgram.</summary>
    public static string ToXml(DataSet ds)
    {
        var sw = new Utf8Writer();
        new XmlSerializer(typeof(DataSet)).Serialize(sw, ds);
        return sw.ToString();
    }

    sealed class Utf8Writer : StringWriter
    {
        public override Encoding Encoding => Encoding.UTF8;
    }

    /// <summary>Rows as JSON objects; "A.B" column names become nested objects, nulls are left out.</summary>
    public static List<Dictionary<string, object>> ToObjects(DataTable t)
    {
        var list = new List<Dictionary<string, object>>();
        foreach (DataRow row in t.Rows)
        {
            var o = new Dictionary<string, object>();
            foreach (DataColumn col in t.Columns)
            {
                if (row[col] is DBNull) continue;
                var target = o;
                var parts = col.ColumnName.Split('.');
                for (int i = 0; i < parts.Length - 1; i++)
                {
                    if (!target.TryGetValue(parts[i], out var inner)) target[parts[i]] = inner = new Dictionary<string, object>();
                    target = (Dictionary<string, object>)inner;
                }
                var value = row[col];
                // A column aliased "Name:json" holds JSON text that goes out as it is.
                target[parts[^1]] = col.ExtendedProperties.ContainsKey("json") && value is string js
                    ? System.Text.Json.JsonDocument.Parse(js).RootElement.Clone() : value;
            }
            list.Add(o);
        }
        return list;
    }
}
