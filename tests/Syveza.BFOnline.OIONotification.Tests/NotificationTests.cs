using System;
using System.Data;
using System.IO;
using System.Linq;
using Microsoft.Office.Interop.Outlook;
using Syveza.Tests.Shared;
using Xunit;

namespace Syveza.BFOnline.OIONotification.Tests
{
    public class NotificationTests
    {
        private readonly FakeApi Api = FakeApi.Instance;
        private readonly Session S;
        private readonly Guid ItemId = Guid.NewGuid();

        public NotificationTests()
        {
            S = FakeApi.SignIn();
            Api.Answers.Clear();
            Api.Json.Clear();
            lock (Api.Bodies) Api.Bodies.Clear();
            S.AccessControl.ClearCache();
            S.Invoices.CurrentDatabase = new Entities.ServerDatabase("S1", "Test", "", "", "", "INVOICE", "5790000000001", "", "", true, "", ref S);
            Api.Answers["p_GetUserPermissions"] = FakeApi.Table(new[] { "SecurityCreate", "SecurityDelete", "SecurityExecute", "SecurityRead", "SecurityWrite", "KeyValue", "ObjectId" },
                new object[] { "0", "0", "0", "1", "0", "OIONotification", DBNull.Value });
            Api.Json["Creditor/GetByNumber"] = "{\"id\":\"" + Guid.NewGuid() + "\",\"CreditorNumber\":\"V1\",\"CVR\":\"12345678\",\"ContactEmail\":\"ap@vendor.example\",\"InvoiceEmail\":\"\"}";
        }

        private OIONotificationClass ForInvoice(string vendor)
        {
            var t = new DataTable();
            t.Columns.Add("id", typeof(Guid));
            t.Columns.Add("KreditorNo");
            t.Columns.Add("InvoiceNo");
            t.Rows.Add(ItemId, vendor, "1234");
            S.Invoices.CurrentRow = t.Rows[0];
            return new OIONotificationClass(S);
        }

        [Fact]
        public void TheNoticeIsOfferedWhenTheVendorCanSendAndTheInvoiceIsNotYetOio()
        {
            Api.Answers["p_OioNotification_VendorCanSend_GetV2"] = FakeApi.Table(new[] { "VendorCount" }, new object[] { "1" });
            Api.Answers["p_OioNotification_DocumentIsOIO_Get"] = FakeApi.Table(new[] { "DocCount" }, new object[] { "0" });
            Assert.True(ForInvoice("V1").ValidateOIONotification());
            Assert.Equal("12345678", Api.Calls("p_OioNotification_VendorCanSend_GetV2").Last()["Parameters"][0]["Value"].ToString());

            Api.Answers["p_OioNotification_DocumentIsOIO_Get"] = FakeApi.Table(new[] { "DocCount" }, new object[] { "1" });
            Assert.False(ForInvoice("V1").ValidateOIONotification());
            Api.Answers["p_GetUserPermissions"] = FakeApi.Table(new[] { "SecurityCreate", "SecurityDelete", "SecurityExecute", "SecurityRead", "SecurityWrite", "KeyValue", "ObjectId" });
            S.AccessControl.ClearCache();
            Api.Answers["p_OioNotification_DocumentIsOIO_Get"] = FakeApi.Table(new[] { "DocCount" }, new object[] { "0" });
            Assert.False(ForInvoice("V1").ValidateOIONotification());
        }

        [Fact]
        public void SendMailWritesTheNoticeFilledFromTheInvoiceAndMarksTheVendor()
        {
            Api.Answers["p_Templates_GetConfigHeaderByName"] = FakeApi.Table(new[] { "id", "TemplateHeader", "TemplateLine", "TemplateBottom", "TemplateLanguage" },
                new object[] { Guid.NewGuid().ToString(), "<p>Please send e-invoices to EAN ##CustomerEan (#Unknown#).</p>", "Invoice #InvoiceNo#", "", "DK" });
            Api.Answers["p_Templates_GetConfigLines"] = FakeApi.Table(new[] { "id", "headerid", "FieldType", "FieldName", "FieldValue", "FieldValueType" },
                new object[] { Guid.NewGuid().ToString(), Guid.NewGuid().ToString(), "0", "x", "y", "0" });
            var before = DateTime.Now.AddSeconds(-1);

            Assert.True(ForInvoice("V1").SendMail(OioType.OIO));

            var mail = new DirectoryInfo(MailItem.DraftFolder).GetFiles("*.eml").Where(f => f.LastWriteTime >= before).OrderBy(f => f.LastWriteTime).Last();
            string text = File.ReadAllText(mail.FullName);
            mail.Delete();
            Assert.Contains("To: ap@vendor.example", text);
            Assert.Contains("Subject: Invoice 1234", text);
            Assert.Contains("EAN 5790000000001 (!Unknown!)", text);
            Assert.Single(Api.Calls("p_OioNotification_CreditorMailSend_Set"));
        }

        [Fact]
        public void WithoutAVendorNothingIsOfferedOrSent()
        {
            Api.Json.Clear();
            var notice = ForInvoice("");
            Assert.False(notice.ValidateOIONotification());
            Assert.False(notice.ValidatePepolNotification());
            Assert.False(notice.SendMail());
            Assert.Empty(Api.Calls("p_OioNotification_CreditorMailSend_Set"));
        }
    }
}
