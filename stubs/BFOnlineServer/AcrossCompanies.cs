// Stand-in for the BFOnline web API's routes that read or write several company databases at once,
// as 016 WebApiClientClass calls them: creating a user in the companies an administrator picks
// (User/CreateUser, with a role template per company), checking and taking a user out of all the
// administrator's companies (User/{id}/PrepareUserRemovalForAll, RemoveUserFromAll; each company as
// its one-company route in Data/routes.messages.sql does it), the mail that tells a user their
// account is there (user/{id}/SendCreateUserNotification; a link to a password, as the forgotten-
// password mail of Account.cs), and the dashboard's creditor analysis over the stored invoices
// (Analytics/Report/GetCreditorAnalysis).
using System.Data;
using System.Globalization;
using System.Security.Cryptography;
using System.Text.Json;
using System.Text.RegularExpressions;

namespace BFOnlineServer;

static class AcrossCompanies
{
    static readonly Regex ForAll = new(@"^api/User/([^/]+)/(PrepareUserRemovalForAll|RemoveUserFromAll)$", RegexOptions.IgnoreCase);
    static readonly Regex Notify = new(@"^api/user/([^/]+)/SendCreateUserNotification$", RegexOptions.IgnoreCase);

    /// <summary>Answers one of these requests of a logged-in user; false for any other path.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, Session session, string dataDir)
    {
        Match m;
        if (path.Equals("api/User/CreateUser", StringComparison.OrdinalIgnoreCase))
            ctx.Response.StatusCode = CreateUser(store, session, values, dataDir) ? 200 : 400;
        else if ((m = ForAll.Match(path)).Success)
        {
            var user = m.Groups[1].Value;
            if (m.Groups[2].Value.Equals("RemoveUserFromAll", StringComparison.OrdinalIgnoreCase))
            {
                // Only where the user is no administrator: an administrator is taken out company by company.
                var removed = AdminCompanies(store, session, user, "AND uc.IsAdmin = 0")
                    .Count(c => Convert.ToBoolean(RunRoute(store, "User/{userId}/RemoveUser", c, session, user).Rows[0][0]));
                ctx.Response.StatusCode = removed > 0 ? 200 : 400;
            }
            else
                await Json(ctx, AdminCompanies(store, session, user, "")
                    .Select(c => Store.ToObjects(RunRoute(store, "User/{userId}/PrepareUserRemoval", c, session, user))[0]).ToList());
        }
        else if ((m = Notify.Match(path)).Success)
            ctx.Response.StatusCode = SendCreateUserNotification(store, session, m.Groups[1].Value, values, dataDir) ? 200 : 400;
        else if (path.Equals("api/Analytics/Report/GetCreditorAnalysis", StringComparison.OrdinalIgnoreCase))
            await Json(ctx, CreditorAnalysis(store, session, values));
        else return false;
        return true;
    }

    // ---------------------------------------------------------------- users

    /// <summary>
    /// Body: CreateUserDTO. A new login gets a random password and a mail with a link to one of
    /// its own; an existing login is only added to the companies. Every company must be one the
    /// caller administers, with a template of that company.
    /// </summary>
    static bool CreateUser(Store store, Session session, Dictionary<string, object> values, string dataDir)
    {
        var email = (values.GetValueOrDefault("Email") as string ?? "").Trim();
        var name = (values.GetValueOrDefault("Name") as string ?? "").Trim();
        var companies = new List<(string Company, string Template, string Serial)>();
        using (var doc = JsonDocument.Parse(values.GetValueOrDefault("Companies") as string ?? "[]"))
            foreach (var c in doc.RootElement.EnumerateArray())
            {
                var company = c.GetProperty("CompanyId").GetString();
                var serial = Scalar(store.OpenServer(), store, "SELECT c.Serial FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE c.Id = @company AND uc.UserId = @me AND uc.IsAdmin = 1",
                    new() { ["company"] = company, ["me"] = session.UserId.ToString() }) as string;
                companies.Add((company, c.GetProperty("TemplateId").GetString(), serial));
            }
        if (email.Length == 0 || name.Length == 0 || companies.Count == 0) return false;
        foreach (var c in companies)
            if (c.Serial == null || !store.CompanyExists(c.Serial)
                || Scalar(store.OpenCompany(c.Serial), store, "SELECT 1 FROM UserCreateTemplates WHERE Id = @template", new() { ["template"] = c.Template }) == null)
                return false;

        var v = new Dictionary<string, object> { ["login"] = email, ["name"] = name, ["language"] = values.GetValueOrDefault("Language") as string, ["ad"] = values.GetValueOrDefault("AdLogin") as string ?? "",
            ["password"] = Convert.ToBase64String(RandomNumberGenerator.GetBytes(24)) };
        var user = Scalar(store.OpenServer(), store, "SELECT Id FROM Users WHERE Login = @login COLLATE NOCASE", v) as Guid?;
        bool created = user == null;
        if (created)
            user = (Guid)Scalar(store.OpenServer(), store, @"INSERT INTO Users (Id, Login, PasswordHash, Name, LanguageKey, eMail, Ad, ChangePassword)
                VALUES (newid(), @login, hashpassword(@password), @name, coalesce(nullif(@language, ''), 'UK'), @login, @ad, 1);
                SELECT Id FROM Users WHERE Login = @login", v);
        v["user"] = user.ToString();
        foreach (var c in companies)
        {
            v["company"] = c.Company;
            v["template"] = c.Template;
            Scalar(store.OpenServer(), store, "INSERT OR IGNORE INTO UserCompanies (UserId, CustomerId) VALUES (@user, @company)", v);
            Scalar(store.OpenCompany(c.Serial), store, @"
                UPDATE Users SET Enabled = 1 WHERE UserId = @user;
                INSERT INTO Users (Id, UserId, UserLogin, DisplayName, Email, LanguageKey)
                  SELECT newid(), Id, Login, Name, eMail, LanguageKey FROM srv.Users WHERE Id = @user AND NOT EXISTS (SELECT 1 FROM Users WHERE UserId = @user);
                INSERT OR IGNORE INTO UserGroupMembers (GroupId, UserId)
                  SELECT g.GroupId, u.Id FROM UserCreateTemplateGroups g JOIN Users u ON u.UserId = @user WHERE g.TemplateId = @template;", v);
        }
        return !created || Mail(store, user.ToString(), values, dataDir);
    }

    /// <summary>The mail to a new user: their login and a link to a password (Account.cs's reset link).</summary>
    static bool SendCreateUserNotification(Store store, Session session, string user, Dictionary<string, object> values, string dataDir)
    {
        var mine = Scalar(store.OpenServer(), store, @"SELECT 1 FROM UserCompanies uc JOIN UserCompanies me ON me.CustomerId = uc.CustomerId
            WHERE uc.UserId = @user AND me.UserId = @me AND me.IsAdmin = 1", new() { ["user"] = user, ["me"] = session.UserId.ToString() });
        return mine != null && Mail(store, user, values, dataDir);
    }

    static bool Mail(Store store, string user, Dictionary<string, object> values, string dataDir)
    {
        var token = Convert.ToHexString(RandomNumberGenerator.GetBytes(20));
        using var c = store.OpenServer();
        var u = store.Run(c, @"INSERT INTO PasswordResets (Token, UserId, Created) SELECT @token, Id, getdate() FROM Users WHERE Id = @user AND coalesce(eMail, '') <> '';
            SELECT Login, Name, eMail FROM Users WHERE Id = @user AND changes() > 0", new Dictionary<string, object> { ["token"] = token, ["user"] = user }).Tables[0];
        if (u.Rows.Count == 0) return false;
        Account.Write(dataDir, "mail", "createuser.eml",
            $"From: noreply@batchflow.example\r\nTo: {u.Rows[0]["eMail"]}\r\nSubject: BatchFlow: your new account\r\nContent-Type: text/plain; charset=utf-8\r\n\r\n" +
            $"Dear {u.Rows[0]["Name"]},\r\n\r\nA BatchFlow account has been made for you. You log in with {u.Rows[0]["Login"]}.\r\n" +
            $"Open this link to get your password (valid for 24 hours):\r\n{values["ServerUrl"]}/resetpassword/{token}\r\n\r\nYou will choose your own password at the first login.\r\n");
        return true;
    }

    /// <summary>The ids of the companies the caller administers where the user is a member (and what "and" adds).</summary>
    static List<string> AdminCompanies(Store store, Session session, string user, string and)
    {
        using var c = store.OpenServer();
        return store.Run(c, @"SELECT uc.CustomerId FROM UserCompanies uc JOIN UserCompanies me ON me.CustomerId = uc.CustomerId
                               WHERE uc.UserId = @user AND me.UserId = @me AND me.IsAdmin = 1 " + and + " ORDER BY uc.CustomerId",
            new Dictionary<string, object> { ["user"] = user, ["me"] = session.UserId.ToString() })
            .Tables[0].Rows.Cast<DataRow>().Select(r => r[0].ToString()).ToList();
    }

    /// <summary>A one-company route of Data/routes.*.sql, run on that company for the user.</summary>
    static DataTable RunRoute(Store store, string template, string company, Session session, string user)
    {
        var route = store.Routes.First(r => r.Template == template);
        var serial = Scalar(store.OpenServer(), store, "SELECT Serial FROM Customers WHERE Id = @company", new() { ["company"] = company }) as string;
        using var c = store.OpenCompany(serial);
        var values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase) { ["companyId"] = company, ["userId"] = user, ["CurrentUserId"] = session.UserId.ToString() };
        return store.Run(c, route.Sql, values).Tables.Cast<DataTable>().Last();
    }

    // ---------------------------------------------------------------- dashboard

    /// <summary>
    /// Body: the company ids; query: start_period and end_period. For each company the caller
    /// administers, per creditor: the invoices received in the period (the end day included), as
    /// e-invoices (OIO, an .xml document) and as PDF or paper, with the latest dates; deleted ones left out.
    /// </summary>
    static List<Dictionary<string, object>> CreditorAnalysis(Store store, Session session, Dictionary<string, object> values)
    {
        var list = new List<Dictionary<string, object>>();
        if (!DateTime.TryParse(values.GetValueOrDefault("start_period") as string, CultureInfo.InvariantCulture, DateTimeStyles.None, out var start)
            || !DateTime.TryParse(values.GetValueOrDefault("end_period") as string, CultureInfo.InvariantCulture, DateTimeStyles.None, out var end)) return list;
        using var doc = JsonDocument.Parse(values.GetValueOrDefault("body") as string ?? "[]");
        foreach (var id in doc.RootElement.EnumerateArray().Select(e => e.GetString()))
        {
            var serial = Scalar(store.OpenServer(), store, "SELECT c.Serial FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE c.Id = @company AND uc.UserId = @me AND uc.IsAdmin = 1",
                new() { ["company"] = id, ["me"] = session.UserId.ToString() }) as string;
            if (serial == null || !store.CompanyExists(serial)) continue;
            using var c = store.OpenCompany(serial);
            var t = store.Run(c, @"
                SELECT newid() AS [id:uniqueidentifier], @company AS [customer_id:uniqueidentifier], sum(k.oio) AS [oio_amount:int], sum(1 - k.oio) AS [pdf_amount:int],
                       (SELECT CVR FROM Creditors WHERE CreditorNumber = k.KreditorNo) AS creditor_cvr, k.Kreditor AS creditor_name,
                       max(k.InvoiceDate) AS [latest_invoice_date:datetime], max(CASE WHEN k.oio = 1 THEN k.Created END) AS [latest_oio:datetime],
                       max(CASE WHEN k.oio = 0 THEN k.Created END) AS [latest_pdf:datetime], sum(1 - k.oio) > 0 AS [should_send_oio:bit],
                       @start AS [start_period:datetime], @end AS [end_period:datetime], getdate() AS [created:datetime]
                  FROM (SELECT i.Kreditor, i.KreditorNo, i.InvoiceDate, i.Created,
                               EXISTS (SELECT 1 FROM Documents d WHERE d.ItemId = i.Id AND lower(d.OrgFilename) LIKE '%.xml') AS oio
                          FROM Items i WHERE i.ContractNo IS NULL AND i.FlowStatus <> 6 AND i.Created >= @start AND i.Created < @until) k
                 GROUP BY k.Kreditor, k.KreditorNo ORDER BY k.Kreditor",
                new Dictionary<string, object> { ["company"] = id, ["start"] = start.Date.ToString(Store.DateFormat, CultureInfo.InvariantCulture),
                    ["end"] = end.Date.ToString(Store.DateFormat, CultureInfo.InvariantCulture), ["until"] = end.Date.AddDays(1).ToString(Store.DateFormat, CultureInfo.InvariantCulture) }).Tables[0];
            list.AddRange(Store.ToObjects(t));
        }
        return list;
    }

    // ---------------------------------------------------------------- helpers

    /// <summary>Runs the SQL on the connection (and closes it); the first cell of the last result, or null.</summary>
    static object Scalar(Microsoft.Data.Sqlite.SqliteConnection c, Store store, string sql, Dictionary<string, object> values)
    {
        using (c)
        {
            var t = store.Run(c, sql, values).Tables.Cast<DataTable>().LastOrDefault();
            return t == null || t.Rows.Count == 0 || t.Rows[0][0] is DBNull ? null : t.Rows[0][0];
        }
    }

    static async Task Json(HttpContext ctx, object value)
    {
        ctx.Response.ContentType = "application/json; charset=utf-8";
        await ctx.Response.WriteAsync(JsonSerializer.Serialize(value));
    }
}
