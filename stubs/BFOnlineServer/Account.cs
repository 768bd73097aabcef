// Stand-in for the BFOnline web API's account routes that answer with more than a status, as 016
// WebApiClientClass calls them: the password rules (user/ValidatePasswordComplexity), the forgotten
// password (User/{login}/forgotpassword, and the link its mail holds), SMS two-factor at "token"
// and the verified phone (Token/ResendVerificationToken, User/SendVerificationToNumber,
// User/UpdateValidatedPhoneNumer).
// It also stands in for the SMS service and the mail server behind the API: a code is a real
// one-time code, kept for ten minutes; a text message goes to the stand-in's log and to DATA/sms/,
// a mail to DATA/mail/ as an .eml file (DATA: the stand-in's data folder).
using System.Data;
using System.Globalization;
using System.Security.Cryptography;
using System.Text.Json;
using System.Text.RegularExpressions;

namespace BFOnlineServer;

static class Account
{
    const int CodeMinutes = 10;
    static readonly Regex Forgot = new(@"^api/User/([^/]+)/forgotpassword$", RegexOptions.IgnoreCase);
    static readonly Regex Reset = new(@"^resetpassword/([0-9A-Fa-f]+)$");

    /// <summary>The rules the program's text PWD_RULE1 states, each with the line a broken one gives.</summary>
    static readonly (Func<string, bool> Kept, string Message)[] Rules =
    {
        (p => p.Length >= 8, "At least 8 characters."),
        (p => p.Any(char.IsUpper), "At least one upper-case letter."),
        (p => p.Any(char.IsLower), "At least one lower-case letter."),
        (p => p.Any(char.IsDigit), "At least one digit."),
    };

    /// <summary>Answers one of these requests; false when the path is none of them (or a login the
    /// token goes on with).</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, string dataDir)
    {
        var user = values.GetValueOrDefault("CurrentUserId") as string;
        Match m;
        switch (path.ToLowerInvariant())
        {
            case "token":
                return await TwoFactor(ctx, values, store, dataDir);
            case "token/resendverificationtoken":
            {
                var u = Row(store, "SELECT Id, ValidatedPhone FROM Users WHERE Login = @login AND TwoFactor = 1 AND coalesce(ValidatedPhone, '') <> ''", values);
                if (u != null) SendCode(store, dataDir, u["Id"].ToString(), (string)u["ValidatedPhone"]);
                await Json(ctx, 200, u != null);
                return true;
            }
            case "api/user/sendverificationtonumber":
            {
                var number = values.GetValueOrDefault("number") as string;
                bool sent = user != null && !string.IsNullOrWhiteSpace(number);
                if (sent) SendCode(store, dataDir, user, number.Trim());
                await Json(ctx, user == null ? 401 : 200, sent);
                return true;
            }
            case "api/user/updatevalidatedphonenumer":
            {
                var number = (values.GetValueOrDefault("number") as string ?? "").Trim();
                bool ok = user != null && TakeCode(store, user, number, values.GetValueOrDefault("verificationCode") as string);
                if (ok) Run(store, "UPDATE Users SET ValidatedPhone = @number WHERE Id = @user", new() { ["number"] = number, ["user"] = user });
                await Json(ctx, user == null ? 401 : 200, ok);
                return true;
            }
            case "api/user/validatepasswordcomplexity":
            {
                if (user == null) { ctx.Response.StatusCode = 401; return true; }
                var password = JsonSerializer.Deserialize<string>(values.GetValueOrDefault("body") as string ?? "null") ?? "";
                var broken = Rules.Where(r => !r.Kept(password)).Select(r => r.Message).ToList();
                if (broken.Count == 0) await Json(ctx, 200, true);
                else await Json(ctx, 400, new { IsValid = false, ValidationMessages = broken });
                return true;
            }
        }
        if ((m = Forgot.Match(path)).Success)
        {
            await ForgotPassword(ctx, Uri.UnescapeDataString(m.Groups[1].Value), values, store, dataDir);
            return true;
        }
        if ((m = Reset.Match(path)).Success)
        {
            await ResetPassword(ctx, m.Groups[1].Value, store);
            return true;
        }
        return false;
    }

    /// <summary>true when the user has two-factor and no verified phone yet: the token asks the
    /// program to have one verified.</summary>
    public static bool MustValidatePhone(Store store, Guid userId) =>
        Row(store, "SELECT 1 FROM Users WHERE Id = @id AND TwoFactor = 1 AND coalesce(ValidatedPhone, '') = ''", new() { ["id"] = userId.ToString() }) != null;

    // ---------------------------------------------------------------- two-factor at log-in

    /// <summary>
    /// A password login of a user with two-factor and a verified phone needs the code sent to that
    /// phone: without one a code is sent ("verification_required"), a wrong or expired one is
    /// refused ("verification_error"), the right one is used up and the token goes on. Every other
    /// login goes on to the token as it is.
    /// </summary>
    static async Task<bool> TwoFactor(HttpContext ctx, Dictionary<string, object> values, Store store, string dataDir)
    {
        var u = Row(store, "SELECT Id, PasswordHash, ValidatedPhone FROM Users WHERE Login = @username COLLATE NOCASE AND Enabled = 1 AND TwoFactor = 1 AND coalesce(ValidatedPhone, '') <> ''", values);
        if (u == null || !Passwords.Verify(values.GetValueOrDefault("password") as string, u["PasswordHash"] as string)) return false;
        var phone = (string)u["ValidatedPhone"];
        var code = values.GetValueOrDefault("verification_code") as string;
        string error;
        if (string.IsNullOrWhiteSpace(code))
        {
            SendCode(store, dataDir, u["Id"].ToString(), phone);
            error = "verification_required";
        }
        else if (TakeCode(store, u["Id"].ToString(), phone, code)) return false;
        else error = "verification_error";
        await Json(ctx, 400, new { error, error_description = "A verification code is required.", phone_number = phone[^2..] });
        return true;
    }

    /// <summary>The SMS service: a new six-digit code for the user and number replaces the ones before.</summary>
    static void SendCode(Store store, string dataDir, string user, string phone)
    {
        var code = RandomNumberGenerator.GetInt32(0, 1000000).ToString("D6", CultureInfo.InvariantCulture);
        Run(store, "DELETE FROM VerificationCodes WHERE UserId = @user; INSERT INTO VerificationCodes (UserId, Phone, Code, Created) VALUES (@user, @phone, @code, getdate());",
            new() { ["user"] = user, ["phone"] = phone, ["code"] = code });
        var text = $"Your BatchFlow verification code is {code}. It is valid for {CodeMinutes} minutes.";
        Console.WriteLine($"stand-in SMS to {phone}: {text}");
        Write(dataDir, "sms", Regex.Replace(phone, @"[^0-9+]", "") + ".txt", $"To: {phone}\n\n{text}\n");
    }

    /// <summary>true (and the code is used up) when it is the user's latest code for that number and not expired.</summary>
    static bool TakeCode(Store store, string user, string phone, string code) =>
        Row(store, @"DELETE FROM VerificationCodes WHERE UserId = @user AND Phone = @phone AND Code = @code
                       AND julianday(Created) >= julianday(getdate()) - @minutes / 1440.0 RETURNING 1",
            new() { ["user"] = user, ["phone"] = phone, ["code"] = (code ?? "").Trim(), ["minutes"] = CodeMinutes }) != null;

    // ---------------------------------------------------------------- forgotten password

    /// <summary>
    /// Mails the user a link to a new password (kept a day); the password itself is unchanged until
    /// the link is opened. An unknown address answers the reason, which the login window shows.
    /// </summary>
    static async Task ForgotPassword(HttpContext ctx, string login, Dictionary<string, object> values, Store store, string dataDir)
    {
        var u = Row(store, "SELECT Id, Login, Name, eMail FROM Users WHERE Login = @login COLLATE NOCASE AND Enabled = 1", new() { ["login"] = login });
        if (u == null) { await Json(ctx, 400, "No user has this e-mail address."); return; }
        var token = Convert.ToHexString(RandomNumberGenerator.GetBytes(20));
        Run(store, "INSERT INTO PasswordResets (Token, UserId, Created) VALUES (@token, @user, getdate())", new() { ["token"] = token, ["user"] = u["Id"].ToString() });
        var to = u["eMail"] as string is { Length: > 0 } mail ? mail : (string)u["Login"];
        Write(dataDir, "mail", "forgotpassword.eml",
            $"From: noreply@batchflow.example\r\nTo: {to}\r\nSubject: BatchFlow: a new password\r\nContent-Type: text/plain; charset=utf-8\r\n\r\n" +
            $"Dear {u["Name"]},\r\n\r\nOpen this link to get a new password for {u["Login"]} (valid for 24 hours):\r\n{values["ServerUrl"]}/resetpassword/{token}\r\n\r\n" +
            "You will choose your own password at the next login.\r\n");
        await Json(ctx, 200, true);
    }

    /// <summary>The mail's link: a new password that keeps the rules, which the user must change at the next login.</summary>
    static async Task ResetPassword(HttpContext ctx, string token, Store store)
    {
        var password = "Bf-" + Convert.ToHexString(RandomNumberGenerator.GetBytes(4)) + "a";
        var u = Row(store, @"UPDATE PasswordResets SET Used = 1 WHERE Token = @token AND Used = 0 AND julianday(Created) >= julianday(getdate()) - 1 RETURNING UserId", new() { ["token"] = token });
        if (u != null) Run(store, "UPDATE Users SET PasswordHash = hashpassword(@password), ChangePassword = 1 WHERE Id = @user", new() { ["password"] = password, ["user"] = u["UserId"].ToString() });
        ctx.Response.StatusCode = u == null ? 404 : 200;
        ctx.Response.ContentType = "text/plain; charset=utf-8";
        await ctx.Response.WriteAsync(u == null ? "This link is no longer valid.\n" : $"Your new BatchFlow password: {password}\nYou will choose your own password when you log in with it.\n");
    }

    // ---------------------------------------------------------------- helpers

    static DataRow Row(Store store, string sql, Dictionary<string, object> values)
    {
        using var c = store.OpenServer();
        var t = store.Run(c, sql, values).Tables.Cast<DataTable>().LastOrDefault();
        return t != null && t.Rows.Count > 0 ? t.Rows[0] : null;
    }

    static void Run(Store store, string sql, Dictionary<string, object> values)
    {
        using var c = store.OpenServer();
        store.Run(c, sql, values);
    }

    internal static void Write(string dataDir, string folder, string name, string text)
    {
        var dir = Directory.CreateDirectory(Path.Combine(dataDir, folder)).FullName;
        File.WriteAllText(Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture) + "-" + name), text);
    }

    static async Task Json(HttpContext ctx, int status, object value)
    {
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = "application/json; charset=utf-8";
        await ctx.Response.WriteAsync(JsonSerializer.Serialize(value));
    }
}
