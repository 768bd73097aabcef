// Stand-in for the BFOnline web API and its SQL Server databases, which the program reaches through
// 016 WebApiClientClass (RestSharp): the token host ("token", "companytoken", "token/impersonate")
// and the REST API under "/api" (routes in Data/routes.sql; "Document/ExecuteDB" and
// "Document/ExecuteServerDB" run the procedures in Data/procs.sql and answer a DataSet as XML).
//
// Start: dotnet run --project stubs/BFOnlineServer -- --urls http://127.0.0.1:5080
// Port:  --urls, or the environment variable BFONLINE_URLS (ASPNETCORE_URLS works too); default
//        http://127.0.0.1:5080.
// Data:  the SQLite files live in BFONLINE_DATA (or --data DIR); when that is not set every start
//        gets a fresh temporary folder seeded from Data/seed.sql.
// Billing: every company answers unpaid, with days left inside the program's warning window.
using System.Collections.Concurrent;
using System.Data;
using System.Globalization;
using System.Text;
using System.Text.Json;
using System.Text.RegularExpressions;
using BFOnlineServer;
using Microsoft.Data.Sqlite;

var builder = WebApplication.CreateBuilder(args);
var urls = builder.Configuration["urls"] ?? Environment.GetEnvironmentVariable("BFONLINE_URLS") ?? "http://127.0.0.1:5080";
builder.WebHost.UseUrls(urls);
builder.Logging.SetMinimumLevel(LogLevel.Warning);
var keptDir = builder.Configuration["data"] ?? Environment.GetEnvironmentVariable("BFONLINE_DATA");
var dataDir = keptDir ?? Path.Combine(Path.GetTempPath(), "bfonline-" + Guid.NewGuid().ToString("N"));
var store = new Store(Path.Combine(AppContext.BaseDirectory, "Data"), dataDir);
DocumentFolder.Serve(store, dataDir);
var sessions = new ConcurrentDictionary<string, Session>();
bool verbose = Environment.GetEnvironmentVariable("BFONLINE_LOG") == "1";
var json = new JsonSerializerOptions { PropertyNamingPolicy = null };
var app = builder.Build();
Console.WriteLine($"BFOnline stand-in listening on {urls}, data in {dataDir}");
// A temporary data folder goes when the server stops; a folder the setting names is kept.
if (keptDir == null) app.Lifetime.ApplicationStopped.Register(() => { try { Directory.Delete(dataDir, true); } catch (IOException) { } });

app.Map("{**path}", async (HttpContext ctx) =>
{
    var path = (ctx.Request.Path.Value ?? "").Trim('/');
    var method = ctx.Request.Method.ToUpperInvariant();
    var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
    string body = "";
    try
    {
        body = await ReadParameters(ctx, values);
        values["ServerUrl"] = $"{ctx.Request.Scheme}://{ctx.Request.Host}";
        var session = FindSession(ctx);
        if (verbose) Console.WriteLine($"{method} {path}");
        if (session != null)
        {
            values["CurrentUserId"] = session.UserId.ToString();
            values["CurrentLogin"] = session.Login;
            values["CurrentSerial"] = session.Serial;
        }
        if (session?.Serial != null && await Creditors.TryAnswer(ctx, path, body, store, session.Serial, dataDir)) return;
        if (session?.Serial != null && await InterCompany.TryAnswer(ctx, path, values, store, session)) return;
        if (session?.Serial != null && await LineFiles.TryAnswer(ctx, path, values, store, session.Serial, dataDir)) return;

        if (await Hub.TryAnswer(ctx, path, values) || session != null && await AcrossCompanies.TryAnswer(ctx, path, values, store, session, dataDir)) return;
        if (await Account.TryAnswer(ctx, path, values, store, dataDir)) return;
        if (await Tools.TryAnswer(ctx, path, values, store, session?.Serial)) return;

        switch (path.ToLowerInvariant())
        {
            case "token": await Token(ctx, values, null); return;
            case "companytoken":
                if (session == null) { ctx.Response.StatusCode = 401; return; }
                await Token(ctx, values, session); return;
            case "token/impersonate":
                if (session == null || !CanImpersonate(session.UserId)) { ctx.Response.StatusCode = 401; return; }
                await Token(ctx, values, session, impersonate: true); return;
            case "api/document/executedb":
            case "api/document/executeserverdb":
                await ExecuteDb(ctx, body, session, path.EndsWith("ServerDB", StringComparison.OrdinalIgnoreCase)); return;
        }

        var counts = Regex.Match(path, @"^api/User/GetDocumentCounts/([^/]+)$", RegexOptions.IgnoreCase);
        if (counts.Success && session != null) { await DocumentCounts(ctx, session, counts.Groups[1].Value); return; }

        if (session?.Serial != null && await CustomLists.TryAnswer(ctx, path, values, store, session.Serial)) return;

        var apiPath = path.StartsWith("api/", StringComparison.OrdinalIgnoreCase) ? path[4..] : path;
        foreach (var route in store.Routes)
        {
            if (!route.Method.Equals(method, StringComparison.OrdinalIgnoreCase)) continue;
            var m = route.Pattern.Match(apiPath);
            if (!m.Success) continue;
            for (int i = 0; i < route.Names.Count; i++) values[route.Names[i]] = Uri.UnescapeDataString(m.Groups[i + 1].Value).Trim();
            if (route.Db != "anon" && session == null) { ctx.Response.StatusCode = 401; return; }
            await Answer(ctx, route, values, session);
            return;
        }
        Console.WriteLine($"stand-in: no route for {method} {path}");
        ctx.Response.StatusCode = 404;
    }
    catch (Exception ex)
    {
        Console.WriteLine($"stand-in: {method} {path} failed: {ex.Message}");
        if (!ctx.Response.HasStarted)
        {
            ctx.Response.StatusCode = 500;
            await ctx.Response.WriteAsync(ex.Message);
        }
    }
});

Update.Use(app, store, dataDir, urls);
app.Run();

// ------------------------------------------------------------------ requests

async Task<string> ReadParameters(HttpContext ctx, Dictionary<string, object> values)
{
    foreach (var q in ctx.Request.Query) values[q.Key] = q.Value.ToString();
    string body = "";
    if (ctx.Request.HasFormContentType)
    {
        var form = await ctx.Request.ReadFormAsync();
        foreach (var f in form) values[f.Key] = f.Value.ToString();
    }
    else if (ctx.Request.ContentLength != 0)
    {
        using var reader = new StreamReader(ctx.Request.Body, Encoding.UTF8);
        body = await reader.ReadToEndAsync();
        values["body"] = body;
        if (body.TrimStart().StartsWith("{"))
        {
            try
            {
                using var doc = JsonDocument.Parse(body);
                foreach (var p in doc.RootElement.EnumerateObject()) values[p.Name] = FromJson(p.Value);
            }
            catch (JsonException) { }
        }
    }
    return body;
}

static object FromJson(JsonElement e) => e.ValueKind switch
{
    JsonValueKind.String => e.GetString(),
    JsonValueKind.Number => e.TryGetInt64(out var l) ? l : e.GetDouble(),
    JsonValueKind.True => 1L,
    JsonValueKind.False => 0L,
    JsonValueKind.Null or JsonValueKind.Undefined => null,
    _ => e.GetRawText(),
};

Session FindSession(HttpContext ctx)
{
    var auth = ctx.Request.Headers.Authorization.ToString();
    if (!auth.StartsWith("bearer ", StringComparison.OrdinalIgnoreCase)) return null;
    return sessions.TryGetValue(auth[7..].Trim(), out var s) ? s : null;
}

// ------------------------------------------------------------------ log in

bool CanImpersonate(Guid userId)
{
    using var c = store.OpenServer();
    var t = store.Run(c, "SELECT CanImpersonate FROM Users WHERE Id = @id", new Dictionary<string, object> { ["id"] = userId.ToString() }).Tables[0];
    return t.Rows.Count > 0 && (bool)t.Rows[0][0];
}

async Task LoginError(HttpContext ctx, string description)
{
    ctx.Response.StatusCode = 400;
    ctx.Response.ContentType = "application/json";
    await ctx.Response.WriteAsync(JsonSerializer.Serialize(new { error = "invalid_grant", error_description = description }));
}

/// <summary>
/// "token" checks user and password (and the company when a serial is sent); "companytoken" and
/// "token/impersonate" start from the bearer's user-level session.
/// </summary>
async Task Token(HttpContext ctx, Dictionary<string, object> values, Session from, bool impersonate = false)
{
    DataRow user;
    using (var c = store.OpenServer())
    {
        var login = from == null || impersonate ? values.GetValueOrDefault("username") as string ?? "" : from.Login;
        var t = store.Run(c, "SELECT Id, Login, PasswordHash, Enabled, LanguageKey, ChangePassword, Name FROM Users WHERE Login = @login COLLATE NOCASE",
            new Dictionary<string, object> { ["login"] = login }).Tables[0];
        user = t.Rows.Count == 1 ? t.Rows[0] : null;
    }
    if (from == null && (user == null || !(bool)user["Enabled"] || !Passwords.Verify(values.GetValueOrDefault("password") as string, user["PasswordHash"] as string)))
    {
        await LoginError(ctx, "The user name or password is incorrect.");
        return;
    }
    if (user == null) { await LoginError(ctx, "The user does not exist."); return; }

    var serial = values.GetValueOrDefault("serial") as string;
    string activeDays = "-1", paymentDays = "-1";
    if (!string.IsNullOrEmpty(serial))
    {
        using var c = store.OpenServer();
        var t = store.Run(c, @"SELECT cu.Active, cu.Paid,
                   CAST(julianday(cu.DeactivationDate) - julianday(date('now')) AS INT) AS ActiveDays,
                   CAST(julianday(cu.MissingPaymentDate) - julianday(date('now')) AS INT) AS PaymentDays
              FROM Customers cu JOIN UserCompanies uc ON uc.CustomerId = cu.Id
             WHERE cu.Serial = @serial AND uc.UserId = @user",
            new Dictionary<string, object> { ["serial"] = serial, ["user"] = user["Id"].ToString() }).Tables[0];
        if (t.Rows.Count == 0 || !store.CompanyExists(serial)) { await LoginError(ctx, "The user has no access to this company."); return; }
        if (!(bool)t.Rows[0]["Active"]) { await LoginError(ctx, "Database is no longer active"); return; }
        if (!(bool)t.Rows[0]["Paid"])
        {
            activeDays = Math.Max(0, Convert.ToInt32(t.Rows[0]["ActiveDays"])).ToString(CultureInfo.InvariantCulture);
            paymentDays = Math.Max(0, Convert.ToInt32(t.Rows[0]["PaymentDays"])).ToString(CultureInfo.InvariantCulture);
        }
    }
    else if (from != null && !impersonate) { await LoginError(ctx, "No company given."); return; }

    var token = Convert.ToHexString(System.Security.Cryptography.RandomNumberGenerator.GetBytes(24));
    sessions[token] = new Session((Guid)user["Id"], (string)user["Login"], string.IsNullOrEmpty(serial) ? null : serial);
    ctx.Response.ContentType = "application/json";
    await ctx.Response.WriteAsync(JsonSerializer.Serialize(new
    {
        access_token = token,
        token_type = "bearer",
        expires_in = 86399,
        userName = (string)user["Login"],
        userId = user["Id"].ToString(),
        userLogin = (string)user["Login"],
        UserLanguage = user["LanguageKey"] as string ?? "UK",
        ActiveDaysLeft = activeDays,
        MissingPaymentDaysLeft = paymentDays,
        changePassword = (bool)user["ChangePassword"],
        validatePhone = Account.MustValidatePhone(store, (Guid)user["Id"]),
        TravelModule = false,
        customerIntegrations = DocumentFolder.Integrations(store, serial),
    }, json));
}

// ------------------------------------------------------------------ procedures

/// <summary>
/// Body: {"SpName":"p_x","Parameters":[{"parameterName":"@Id","sqlDbType":14,"Value":...}]}.
/// Answer: the DataSet as XmlSerializer writes it.
/// </summary>
async Task ExecuteDb(HttpContext ctx, string body, Session session, bool server)
{
    if (!server && session?.Serial == null) { ctx.Response.StatusCode = 401; return; }
    using var doc = JsonDocument.Parse(body);
    var spName = doc.RootElement.GetProperty("SpName").GetString() ?? "";
    var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
    if (session != null)
    {
        values["CurrentUserId"] = session.UserId.ToString();
        values["CurrentLogin"] = session.Login;
        values["CurrentSerial"] = session.Serial;
    }
    if (doc.RootElement.TryGetProperty("Parameters", out var ps) && ps.ValueKind == JsonValueKind.Array)
        foreach (var p in ps.EnumerateArray())
            values[(p.GetProperty("parameterName").GetString() ?? "").Trim().TrimStart('@')] =
                Parameter(p.GetProperty("sqlDbType").GetInt32(), p.TryGetProperty("Value", out var v) ? v : default);

    DataSet ds;
    using (var c = server ? store.OpenServer() : store.OpenCompany(session.Serial))
    {
        switch (spName.ToLowerInvariant())
        {
            case "p_execute":
                ds = store.Run(c, TSql.ToSqlite(values.GetValueOrDefault("SQL") as string), values); break;
            case "p_getlistbyquery":
                ds = store.Run(c, TSql.ToSqlite(values.GetValueOrDefault("Query") as string), values); break;
            case "p_getprocparameters":
                ds = ProcParameters(values.GetValueOrDefault("SpName") as string); break;
            default:
                if (store.Procs.TryGetValue(spName, out var proc)) ds = store.Run(c, proc.Sql, values);
                else
                {
                    // A procedure not written here answers one empty table.
                    Console.WriteLine($"stand-in: procedure {spName} is not written; empty answer");
                    ds = new DataSet("NewDataSet");
                    ds.Tables.Add("Table");
                }
                break;
        }
    }
    if (ds.Tables.Count == 0) ds.Tables.Add("Table");
    ctx.Response.ContentType = "application/xml; charset=utf-8";
    await ctx.Response.WriteAsync(Store.ToXml(ds));
}

/// <summary>The parameters a procedure declares in procs.sql (name with "@", SQL Server type), as
/// INFORMATION_SCHEMA.PARAMETERS lists them.</summary>
DataSet ProcParameters(string name)
{
    var ds = new DataSet("NewDataSet");
    var t = ds.Tables.Add("Table");
    t.Columns.Add("PARAMETER_NAME", typeof(string));
    t.Columns.Add("DATA_TYPE", typeof(string));
    if (name != null && store.Procs.TryGetValue(name, out var proc))
        foreach (var (n, type) in proc.Parameters) t.Rows.Add(n, type);
    ds.AcceptChanges();
    return ds;
}

/// <summary>A GlobalDTO value in the form SQLite stores for its SqlDbType.</summary>
static object Parameter(int sqlDbType, JsonElement v)
{
    if (v.ValueKind is JsonValueKind.Null or JsonValueKind.Undefined) return null;
    var text = v.ValueKind == JsonValueKind.String ? v.GetString() : v.GetRawText();
    switch ((SqlDbType)sqlDbType)
    {
        case SqlDbType.UniqueIdentifier:
            return Guid.TryParse(text, out var g) ? g.ToString() : text;
        case SqlDbType.DateTime: case SqlDbType.Date: case SqlDbType.DateTime2: case SqlDbType.SmallDateTime: case SqlDbType.DateTimeOffset:
            return DateTimeOffset.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal, out var d)
                ? d.DateTime.ToString(Store.DateFormat, CultureInfo.InvariantCulture) : text;
        case SqlDbType.Bit:
            return v.ValueKind switch { JsonValueKind.True => 1L, JsonValueKind.False => 0L, _ => text == "1" || text.Equals("true", StringComparison.OrdinalIgnoreCase) ? 1L : 0L };
        case SqlDbType.Int: case SqlDbType.SmallInt: case SqlDbType.TinyInt: case SqlDbType.BigInt:
            return long.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, out var l) ? l : text;
        case SqlDbType.Decimal: case SqlDbType.Money: case SqlDbType.SmallMoney: case SqlDbType.Float: case SqlDbType.Real:
            return double.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, out var n) ? n : text;
        case SqlDbType.VarBinary: case SqlDbType.Binary: case SqlDbType.Image:
            try { return Convert.FromBase64String(text); } catch (FormatException) { return text; }
        default:
            return v.ValueKind switch { JsonValueKind.True => "True", JsonValueKind.False => "False", _ => text };
    }
}

// ------------------------------------------------------------------ REST answers

SqliteConnection OpenFor(ApiRoute route, Dictionary<string, object> values, Session session)
{
    if (route.Db is "server" or "anon") return store.OpenServer();
    if (route.Db == "company")
    {
        if (session?.Serial == null) throw new InvalidOperationException("No company token");
        return store.OpenCompany(session.Serial);
    }
    var (kind, name) = (route.Db.Split(':')[0], route.Db.Split(':')[1]);
    var key = values.GetValueOrDefault(name) as string;
    if (kind == "companyid")
    {
        using var s = store.OpenServer();
        var t = store.Run(s, "SELECT Serial FROM Customers WHERE Id = @id", new Dictionary<string, object> { ["id"] = key }).Tables[0];
        key = t.Rows.Count > 0 ? (string)t.Rows[0][0] : null;
    }
    return store.OpenCompany(key);
}

async Task Answer(HttpContext ctx, ApiRoute route, Dictionary<string, object> values, Session session)
{
    DataSet ds;
    using (var c = OpenFor(route, values, session)) ds = store.Run(c, route.Sql, values);
    DataTable last = null;
    foreach (DataTable t in ds.Tables) last = t;
    if (route.Kind == "check" && (last == null || last.Rows.Count == 0 || last.Rows[0][0] is DBNull || !Convert.ToBoolean(last.Rows[0][0])))
    {
        // These answers are read from the status alone: anything but 200 means "no".
        ctx.Response.StatusCode = 404;
        return;
    }
    if (route.Kind == "dataset")
    {
        ctx.Response.ContentType = "application/xml; charset=utf-8";
        await ctx.Response.WriteAsync(Store.ToXml(ds));
        return;
    }
    object result = route.Kind switch
    {
        "ok" => true,
        "check" => true,
        "list" => last == null ? new List<Dictionary<string, object>>() : Store.ToObjects(last),
        "object" => last == null || last.Rows.Count == 0 ? null : Store.ToObjects(last)[0],
        "strings" => last == null ? new List<string>() : last.Rows.Cast<DataRow>().Select(r => r[0]?.ToString()).ToList(),
        _ => last == null || last.Rows.Count == 0 || last.Rows[0][0] is DBNull ? null : last.Rows[0][0],
    };
    ctx.Response.ContentType = "application/json; charset=utf-8";
    await ctx.Response.WriteAsync(JsonSerializer.Serialize(result, json));
}

/// <summary>
/// User/GetDocumentCounts/{companyId}: for each folder the user counts in that company, the
/// folder's CountQuery (or Query) run on the company database.
/// </summary>
async Task DocumentCounts(HttpContext ctx, Session session, string companyId)
{
    var list = new List<object>();
    string serial;
    DataTable actions;
    using (var s = store.OpenServer())
    {
        var v = new Dictionary<string, object> { ["company"] = companyId, ["user"] = session.UserId.ToString() };
        var t = store.Run(s, "SELECT Serial FROM Customers WHERE Id = @company", v).Tables[0];
        serial = t.Rows.Count > 0 ? (string)t.Rows[0][0] : null;
        actions = store.Run(s, "SELECT Action FROM FolderCountActions WHERE CompanyId = @company AND UserId = @user", v).Tables[0];
    }
    if (serial != null && store.CompanyExists(serial))
    {
        using var c = store.OpenCompany(serial);
        foreach (DataRow a in actions.Rows)
        {
            var menu = store.Run(c, "SELECT label, Query, CountQuery FROM MenuItems WHERE action = @action COLLATE NOCASE",
                new Dictionary<string, object> { ["action"] = a[0] }).Tables[0];
            if (menu.Rows.Count == 0) continue;
            var query = menu.Rows[0]["CountQuery"] as string;
            if (string.IsNullOrWhiteSpace(query)) query = "SELECT COUNT(*) FROM (" + menu.Rows[0]["Query"] + ")";
            query = query.Replace("%LOGIN%", session.Login.Replace("'", "''"));
            var n = store.Run(c, TSql.ToSqlite(query), new Dictionary<string, object>()).Tables[0];
            list.Add(new { SerialNumber = serial, Count = Convert.ToInt32(n.Rows[0][0]), ViewName = (string)a[0], Label = menu.Rows[0]["label"] as string });
        }
    }
    ctx.Response.ContentType = "application/json; charset=utf-8";
    await ctx.Response.WriteAsync(JsonSerializer.Serialize(list, json));
}

/// <summary>A bearer token: the user, and the company for a company-level token.</summary>
record Session(Guid UserId, string Login, string Serial);
