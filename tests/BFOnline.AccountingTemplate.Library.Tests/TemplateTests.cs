/*
 * Saves templates with dates relative to today through AccountingTemplatesClass, then reads them
 * back through the same class. One test checks which of them the vendor lookup and
 * IsTemplateActive accept. The other checks that a row with an unreadable Amount stops the load.
 */
using System;
using System.Linq;
using Syveza.Tests.Shared;
using Xunit;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace BFOnline.AccountingTemplate.Library.Tests
{
    /// <summary>Accounting templates stored in and read back from the server stand-in, fresh data for each test.</summary>
    public class TemplateTests : SignedInTests
    {
        /// <summary>
        /// Every template gets amount 100 and starts startDays from today. A null endDays stores
        /// DateTime.MinValue as the end date instead of a date.
        /// </summary>
        private void Store(string name, string vendor, bool active, int startDays, int? endDays, bool lineCopy)
        {
            new AccountingTemplatesClass(_session, false).Save(new AccountingTemplateEntity(ref _session)
            {
                Name = name, CreditorNumber = vendor, CreditorName = "Vendor", Amount = 100, Active = active, IsOnlyLineCopy = lineCopy,
                StartDate = DateTime.Today.AddDays(startDays), EndDate = endDays.HasValue ? DateTime.Today.AddDays(endDays.Value) : DateTime.MinValue,
            });
        }

        [Fact]
        public void TemplatesByVendorAreTheActiveOnesOfThatVendorAndKind()
        {
            // The vendor is written as "V1" in some rows and "v1" in others, so the lookups below
            // also cover letter case.
            Store("current", "V1", true, -1, 1, false);
            Store("expired", "v1", true, -10, -1, false);
            Store("not yet", "V1", true, 1, 10, false);
            Store("no end", "V1", true, -1, null, false);
            Store("inactive", "V1", false, -1, 1, false);
            Store("other vendor", "V2", true, -1, 1, false);
            Store("lines only", "v1", true, 0, 0, true);
            var templates = new AccountingTemplatesClass(_session, false);

            // Only "current" is returned for "v1". "expired" and "not yet" fall outside their
            // dates, "no end" has the MinValue end date, "inactive" is off, "V2" is another vendor
            // and "lines only" is the other kind.
            Assert.Equal(new[] { "current" }, templates.GetTemplatesByVendor("v1").Select(t => t.Name));
            // With the second argument true, only the line-copy template comes back, and a start
            // and end of today still count.
            Assert.Equal(new[] { "lines only" }, templates.GetTemplatesByVendor("V1", true).Select(t => t.Name));
            // IsTemplateActive ignores vendor and kind, so the active templates of V1 and V2 of
            // both kinds pass, in the order listed.
            Assert.Equal(new[] { "current", "lines only", "other vendor" }, templates.GetAccountingTemplates().Where(templates.IsTemplateActive).Select(t => t.Name));
        }

        [Fact]
        public void ATemplateRowThatCannotBeReadEndsTheLoadWithoutThrowing()
        {
            Store("after", "V1", true, -1, 1, false);
            Store("bad amount", "V1", true, -1, 1, false);
            Store("good", "V1", true, -1, 1, false);
            // The NULL goes straight into the table, around Save, to make one row that cannot be
            // read.
            _session.Invoices.ExecuteSQL("UPDATE Templates SET Amount = NULL WHERE Name = 'bad amount'");
            var templates = new AccountingTemplatesClass(_session, false);

            // ForceReload makes the load read the table again. Only "after", stored before the bad
            // row, comes back; "good" is never reached.
            Assert.Equal(new[] { "after" }, templates.GetAccountingTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload).Select(t => t.Name));
        }
    }
}
