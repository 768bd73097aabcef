/*
 * Checks OIONotificationClass against a ServerFixture created per test, so writes such as the sent
 * mark never reach another test. ForInvoice makes a chosen invoice the session's current row and
 * builds the notice from that session. The validators decide whether an OIO or a Peppol notice can
 * be offered. SendMail writes an .eml draft and marks the creditor, which a newly built notice
 * then reads back.
 */
using System;
using System.IO;
using System.Linq;
using Microsoft.Office.Interop.Outlook;
using Syveza.Tests.Shared;
using Xunit;

namespace Syveza.BFOnline.OIONotification.Tests
{
    /// <summary>The e-invoice notice for the invoice shown, against the server stand-in (fresh data for each test).</summary>
    public class NotificationTests : IDisposable
    {
        private readonly ServerFixture Server = new ServerFixture();
        private readonly Session S;

        public NotificationTests()
        {
            S = Server.SignIn();
        }

        public void Dispose()
        {
            S.Invoices.ClearAllCache();
            Server.Dispose();
        }

        private OIONotificationClass ForInvoice(int docId)
        {
            // The doc number fills the last eight digits of the Guid: 1001 gives
            // 88888888-0000-0000-0000-000000001001, so only four-digit numbers fit.
            S.Invoices.CurrentRow = S.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-00000000" + docId));
            return new OIONotificationClass(S);
        }

        /// <summary>The notice is offered for a paper invoice of a creditor who can send e-invoices, in the format the creditor can send.</summary>
        [Fact]
        public void TheNoticeIsOfferedForAPaperInvoiceOfACreditorWhoCanSendEInvoices()
        {
            // Invoice 1001 qualifies for OIO, 1002 only for Peppol, and 1003 and 1004 are not
            // offered an OIO notice.
            Assert.True(ForInvoice(1001).ValidateOIONotification());
            Assert.False(ForInvoice(1004).ValidateOIONotification());
            var peppol = ForInvoice(1002);
            Assert.False(peppol.ValidateOIONotification());
            Assert.True(peppol.ValidatePepolNotification());
            var paperOnly = ForInvoice(1003);
            Assert.False(paperOnly.ValidateOIONotification());
            Assert.False(paperOnly.ValidatePepolNotification());
        }

        [Fact]
        public void SendMailWritesTheNoticeFilledFromTheInvoiceAndMarksTheCreditor()
        {
            // Drafts written before this point are excluded; the second subtracted leaves room for
            // the mail's write time to fall slightly before Now.
            var before = DateTime.Now.AddSeconds(-1);

            Assert.True(ForInvoice(1001).SendMail(OioType.OIO));

            // The newest .eml written since the test began is taken as this test's mail, read,
            // then deleted so it cannot match a later run.
            var mail = new DirectoryInfo(MailItem.DraftFolder).GetFiles("*.eml").Where(f => f.LastWriteTime >= before).OrderBy(f => f.LastWriteTime).Last();
            string text = File.ReadAllText(mail.FullName);
            mail.Delete();
            Assert.Contains("ordre@kontorland.example", text);
            Assert.Contains("faktura@kontorland.example", text);
            Assert.Contains("Subject: E-invoices from Kontorland A/S, invoice F-2024-118", text);
            Assert.Contains("to EAN 5790000000001.", text);
            // A new notice for the same invoice must see the mark and today's send date.
            var again = ForInvoice(1001);
            Assert.True(again.MailAllreadySend);
            Assert.Equal(DateTime.Today, again.LastTimeMailSend.Date);
        }

        [Fact]
        public void WithoutACreditorNothingIsOfferedOrSent()
        {
            S.Invoices.CurrentRow = S.Invoices.GetItemRow(new Guid("88888888-0000-0000-0000-000000001001"));
            // With a blank creditor number, neither validator offers a notice and SendMail returns
            // false.
            S.Invoices.CurrentRow["KreditorNo"] = "";
            var notice = new OIONotificationClass(S);
            Assert.False(notice.ValidateOIONotification());
            Assert.False(notice.ValidatePepolNotification());
            Assert.False(notice.SendMail());
            // The failed send must leave no sent mark for the invoice.
            Assert.False(ForInvoice(1001).MailAllreadySend);
        }
    }
}
