// Stand-in for the BFOnline API's move of invoices to another company database (InterCompany/MoveDocuments,
// 016 MoveDocumentToCompany, called by 003 DocListControl.MoveDocuments): the query names the target's serial,
// the body lists the invoices' DocIds. The target must be another active invoice company of the user. Each
// invoice leaves the company's database with its documents, page attributes, accounting lines, notes and
// history, and arrives in the target's database under the target's next DocId, out of any flow (the flow
// profiles are the source's), owned by the user who moved it (so in that user's inbox), with a history line
// "document moved". The answer is one ItemValidationResult per invoice.
using System.Data;
using System.Text.Json;

namespace BFOnlineServer;

static class InterCompany
{
    /// <summary>Answers InterCompany/MoveDocuments; false for any other path.</summary>
    public static async Task<bool> TryAnswer(HttpContext ctx, string path, Dictionary<string, object> values, Store store, Session session)
    {
        if (!path.Equals("api/InterCompany/MoveDocuments", StringComparison.OrdinalIgnoreCase)) return false;
        var target = values.GetValueOrDefault("targetSerial") as string;
        var refused = Refusal(store, session, target);
        using var doc = JsonDocument.Parse(values.GetValueOrDefault("body") as string ?? "[]");
        var results = doc.RootElement.EnumerateArray().Select(e => e.GetInt32())
            .Select(docId => refused != null ? Result(Guid.Empty, docId, refused) : Move(store, session, target, docId)).ToList();
        ctx.Response.ContentType = "application/json; charset=utf-8";
        await ctx.Response.WriteAsync(JsonSerializer.Serialize(results));
        return true;
    }

    /// <summary>Why the invoices cannot go to the target, or null when they can.</summary>
    static string Refusal(Store store, Session session, string target)
    {
        if (string.IsNullOrEmpty(target)) return "No company to move to was chosen.";
        if (target == session.Serial) return "The invoice is already in this company.";
        DataTable t;
        using (var s = store.OpenServer())
            t = store.Run(s, "SELECT c.DisplayName, c.Active, c.DbType FROM Customers c JOIN UserCompanies uc ON uc.CustomerId = c.Id WHERE c.Serial = @serial AND uc.UserId = @user",
                new Dictionary<string, object> { ["serial"] = target, ["user"] = session.UserId.ToString() }).Tables[0];
        if (t.Rows.Count == 0 || !store.CompanyExists(target)) return $"The company {target} is not one of yours.";
        if (!(bool)t.Rows[0]["Active"]) return $"{t.Rows[0]["DisplayName"]} is no longer active.";
        if (Convert.ToInt32(t.Rows[0]["DbType"]) != 0) return $"{t.Rows[0]["DisplayName"]} is not an invoice company.";
        return null;
    }

    static object Move(Store store, Session session, string target, int docId)
    {
        string targetFile;
        using (var t = store.OpenCompany(target)) targetFile = t.DataSource;
        using var c = store.OpenCompany(session.Serial);
        using (var cmd = c.CreateCommand())
        {
            cmd.CommandText = "ATTACH DATABASE $f AS tgt";
            cmd.Parameters.AddWithValue("$f", targetFile);
            cmd.ExecuteNonQuery();
        }
        var moved = store.Run(c, MoveSql, new Dictionary<string, object> { ["docId"] = docId, ["login"] = session.Login, ["serial"] = session.Serial }).Tables[0];
        return moved.Rows.Count == 0 ? Result(Guid.Empty, docId, $"Invoice {docId} was not found.") : Result((Guid)moved.Rows[0]["Id"], docId, null);
    }

    static object Result(Guid id, int docId, string error) => new { Id = id, DocId = docId, Success = error == null, ErrorMessage = error };

    const string MoveSql = @"
        CREATE TEMP TABLE moving AS SELECT * FROM Items WHERE DocId = @docId;
        UPDATE temp.moving SET DocId = (SELECT coalesce(max(DocId), 0) + 1 FROM tgt.Items), FlowStatus = 0, FlowId = NULL, CurrentFlowId = NULL,
               FlowProfileId = NULL, Owner = @login, LockedBy = NULL, LockedDate = NULL;
        INSERT INTO tgt.Items SELECT * FROM temp.moving;
        INSERT INTO tgt.Owners (DocumentId, UserLogin) SELECT Id, @login FROM temp.moving;
        INSERT INTO tgt.Documents SELECT * FROM Documents WHERE ItemId IN (SELECT Id FROM temp.moving);
        INSERT INTO tgt.DocumentAttributes SELECT * FROM DocumentAttributes WHERE DocumentId IN (SELECT Id FROM Documents WHERE ItemId IN (SELECT Id FROM temp.moving));
        INSERT INTO tgt.Accounting SELECT * FROM Accounting WHERE ItemId IN (SELECT Id FROM temp.moving);
        INSERT INTO tgt.Notes SELECT * FROM Notes WHERE Regarding IN (SELECT Id FROM temp.moving);
        INSERT INTO tgt.TransferLog (DocumentId, Created, EventId, Username, Message)
          SELECT DocumentId, Created, EventId, Username, Message FROM TransferLog WHERE DocumentId IN (SELECT Id FROM temp.moving) ORDER BY Id;
        INSERT INTO tgt.TransferLog (DocumentId, Created, EventId, Username, Message)
          SELECT m.Id, getdate(), 35, @login, 'From ' || c.DisplayName || ', no. ' || @docId FROM temp.moving m JOIN srv.Customers c ON c.Serial = @serial;
        DELETE FROM DocumentAttributes WHERE DocumentId IN (SELECT Id FROM Documents WHERE ItemId IN (SELECT Id FROM temp.moving));
        DELETE FROM Documents WHERE ItemId IN (SELECT Id FROM temp.moving);
        DELETE FROM Accounting WHERE ItemId IN (SELECT Id FROM temp.moving);
        DELETE FROM Notes WHERE Regarding IN (SELECT Id FROM temp.moving);
        DELETE FROM TransferLog WHERE DocumentId IN (SELECT Id FROM temp.moving);
        DELETE FROM Owners WHERE DocumentId IN (SELECT Id FROM temp.moving);
        DELETE FROM OwnerArchive WHERE DocumentId IN (SELECT Id FROM temp.moving);
        DELETE FROM FlowReplies WHERE DocumentId IN (SELECT Id FROM temp.moving);
        DELETE FROM Flows WHERE DocumentId IN (SELECT Id FROM temp.moving);
        DELETE FROM ItemMarks WHERE ItemId IN (SELECT Id FROM temp.moving);
        DELETE FROM Relations WHERE DocA IN (SELECT Id FROM temp.moving) OR DocB IN (SELECT Id FROM temp.moving);
        DELETE FROM Items WHERE Id IN (SELECT Id FROM temp.moving);
        SELECT i.Id FROM tgt.Items i JOIN temp.moving m ON m.Id = i.Id;
        DROP TABLE temp.moving;";
}
