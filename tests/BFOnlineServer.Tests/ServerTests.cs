using System;
using System.Collections;
using System.Data;
using System.Linq;
using System.Net.Http;
using Xunit;

namespace BFOnlineServer.Tests
{
    /// <summary>
    /// The server's own rules that the program's jobs rest on, seen through 016 WebApiClientClass.
    /// </summary>
    public class ServerTests : IClassFixture<ServerFixture>
    {
        private const string Anna = "anna@nordlys.example", AnnaPassword = "Anna-2024!";
        private const string Bo = "bo@nordlys.example", BoPassword = "Bo-2024!";
        private static readonly Guid Invoice1001 = new Guid("88888888-0000-0000-0000-000000001001");
        private static readonly Guid Invoice1004 = new Guid("88888888-0000-0000-0000-000000001004");
        private const string Inbox = "SELECT i.* FROM Items i WHERE i.FlowStatus IN (0, 1, 3) AND i.Id IN (SELECT DocumentId FROM Owners WHERE UserLogin = '{0}') ORDER BY i.DocId DESC";

        private readonly ServerFixture _server;

        public ServerTests(ServerFixture server)
        {
            _server = server;
        }

        private static ArrayList Parameters(params object[] nameTypeValue)
        {
            var list = new ArrayList();
            for (int i = 0; i < nameTypeValue.Length; i += 3)
                list.Add(new { parameterName = nameTypeValue[i], sqlDbType = nameTypeValue[i + 1], Value = nameTypeValue[i + 2] });
            return list;
        }

        [Fact]
        public void LoginRefusesAWrongPasswordWithTheServersErrorAndAcceptsTheRightOne()
        {
            var api = _server.Client();

            Assert.False(api.ValidateUserLogin("<CLIENT_ID>", "<CLIENT_SECRET>", Anna, "wrong", "BatchFlow", true, ""));
            Assert.Null(api.LoginToken);
            Assert.Equal("invalid_grant", api.Response.error.error);
            Assert.False(string.IsNullOrEmpty(api.Response.error.error_description));

            Assert.True(api.ValidateUserLogin("<CLIENT_ID>", "<CLIENT_SECRET>", Anna.ToUpperInvariant(), AnnaPassword, "BatchFlow", true, ""));
            Assert.Equal(Anna, api.LoginToken.userLogin);
            Assert.Contains(api.GetCompanies(), c => c.Serial == "10001" && c.isFavorite);
        }

        [Fact]
        public void AnInactiveCompanyIsRefusedWithTheTextTheProgramLooksFor()
        {
            var api = _server.Client(Anna, AnnaPassword);

            Assert.False(api.ValidateCompanyLogin("30001"));
            Assert.Null(api.Token);
            Assert.Equal("Database is no longer active", api.Response.error.error_description);
        }

        [Fact]
        public void CompaniesAnswerUnpaidInsideTheWarningWindowUntilTheTestsSetOnePaid()
        {
            var api = _server.Client(Anna, AnnaPassword, "20001");
            Assert.InRange(Convert.ToInt32(api.Token.MissingPaymentDaysLeft), 0, 5);
            Assert.InRange(Convert.ToInt32(api.Token.ActiveDaysLeft), 0, 5);
            Assert.NotNull(api.MissingPaymentInfo_Get("20001").MissingPaymentDate);

            using (var http = new HttpClient())
                Assert.True(http.PostAsync(_server.Url + "/stand-in/company/20001/paid", new StringContent("")).Result.IsSuccessStatusCode);

            Assert.True(api.ValidateCompanyLogin("20001"));
            Assert.Equal("-1", api.Token.MissingPaymentDaysLeft);
            Assert.Null(api.MissingPaymentInfo_Get("20001").MissingPaymentDate);
        }

        [Fact]
        public void ExecuteDbAnswersADataSetWhoseColumnsKeepTheirTypes()
        {
            var api = _server.Client(Anna, AnnaPassword, "10001");

            DataSet ds = api.ExecuteSP("p_GetItemRowById", Parameters("@Id", SqlDbType.UniqueIdentifier, Invoice1004));

            DataRow row = ds.Tables[0].Rows.Cast<DataRow>().Single();
            Assert.Equal(Invoice1004, (Guid)row["Id"]);
            Assert.Equal(1004, (int)row["DocId"]);
            Assert.Equal(8900.00m, (decimal)row["Belob"]);
            Assert.False((bool)row["IsCreditNote"]);
            Assert.IsType<DateTime>(row["InvoiceDate"]);
            Assert.Equal(DBNull.Value, row["LockedDate"]);
            Assert.Equal(typeof(DateTime), ds.Tables[0].Columns["LockedDate"].DataType);

            Assert.Equal("EMPTY", api.ExecuteSP("p_execute", Parameters("@SQL", SqlDbType.NVarChar, "SELECT nothing FROM nowhere")).DataSetName);
        }

        [Fact]
        public void TheProgramsListQueryRunsAndShowsTheInbox()
        {
            var api = _server.Client(Bo, BoPassword, "10001");
            string query = "SELECT TOP 100 *, STUFF((SELECT ', ' + UserLogin FROM Owners WHERE DocumentId = SubItem.Id ORDER BY UserLogin FOR XML PATH(''), TYPE).value('.', 'VARCHAR(MAX)'), 1, 2, '') AS Owners, " +
                           "(SELECT Username FROM TransferLog WHERE TransferLog.DocumentId = SubItem.Id ORDER BY Created DESC OFFSET 0 ROWS FETCH NEXT 1 ROWS ONLY) AS LastUser " +
                           "FROM (" + string.Format(Inbox, Bo) + ") AS SubItem WHERE (Belob > 1000) ORDER BY DocId DESC";

            DataTable list = api.ExecuteSP("p_GetListByQuery", Parameters("@Query", SqlDbType.NVarChar, query)).Tables[0];

            DataRow row = Assert.Single(list.Rows.Cast<DataRow>(), r => (Guid)r["Id"] == Invoice1004);
            Assert.Equal(Bo, row["Owners"]);
        }

        [Fact]
        public void ApprovingMovesTheInvoiceOnInItsFlowAndOnlyAnOwnerMayApprove()
        {
            var anna = _server.Client(Anna, AnnaPassword, "10001");
            var bo = _server.Client(Bo, BoPassword, "10001");

            Assert.Equal("Not an owner of the document", bo.ApproveDocument(Invoice1001, false).Message);

            Assert.Equal(1, anna.ApproveDocument(Invoice1001, false).NewStatus);    // on to the next approver
            Assert.DoesNotContain(anna.ExecuteSP("p_GetListByQuery", Parameters("@Query", SqlDbType.NVarChar, string.Format(Inbox, Anna))).Tables[0].Rows.Cast<DataRow>(), r => (Guid)r["Id"] == Invoice1001);
            Assert.Equal(4, bo.ApproveDocument(Invoice1001, false).NewStatus);      // last approver: accepted

            DataTable history = anna.ExecuteSP("p_gethistoryV2", Parameters("@DocumentId", SqlDbType.UniqueIdentifier, Invoice1001)).Tables[0];
            Assert.Equal(6, (int)history.Rows[0]["EventId"]);                        // FinalAccepted, newest first
            Assert.Equal(Bo, history.Rows[0]["Sent til"]);
        }

        [Fact]
        public void AnAccountingLineWithAnUnknownAccountIsRefused()
        {
            var api = _server.Client(Anna, AnnaPassword, "10001");
            Func<string, DataSet> save = account => api.ExecuteSP("p_Accounting_Upsert", Parameters(
                "@Id", SqlDbType.UniqueIdentifier, Guid.Empty, "@ItemId", SqlDbType.UniqueIdentifier, Invoice1004,
                "@Account", SqlDbType.NVarChar, account, "@Amount", SqlDbType.Decimal, 100.5m, "@Text", SqlDbType.NVarChar, "Test"));

            Assert.Equal("EMPTY", save("9999").DataSetName);
            Assert.NotEqual("EMPTY", save("2800").DataSetName);

            DataTable lines = api.ExecuteSP("p_execute", Parameters("@SQL", SqlDbType.NVarChar,
                "SELECT Account, Amount FROM Accounting WHERE ItemId = '" + Invoice1004.ToString().ToUpperInvariant() + "'")).Tables[0];
            Assert.Equal(new[] { "3100", "2800" }, lines.Rows.Cast<DataRow>().Select(r => (string)r["Account"]));
            Assert.Equal(100.5m, (decimal)lines.Rows[1]["Amount"]);
        }
    }
}
