using System;
using System.Linq;
using Syveza.Tests.Shared;
using Xunit;

namespace BFOnline.AccountingTemplate.Library.Tests
{
    public class TemplateTests
    {
        private static readonly string[] Columns = { "id", "Created", "Name", "CreditorNumber", "CreditorName", "Amount", "FlowProfileId", "AutoApprove", "StartDate", "EndDate", "Private", "AccountingTemplate", "Active", "CreatedBy", "OnlyLineCopy" };

        private static object[] Row(string name, string vendor, bool active, int startDays, int? endDays, bool lineCopy, string amount = "100")
        {
            return new object[] { Guid.NewGuid().ToString(), DBNull.Value, name, vendor, "Vendor", amount, DBNull.Value, "False",
                DateTime.Today.AddDays(startDays).ToString("s"), endDays.HasValue ? (object)DateTime.Today.AddDays(endDays.Value).ToString("s") : DBNull.Value,
                "False", DBNull.Value, active.ToString(), "tester", lineCopy.ToString() };
        }

        [Fact]
        public void TemplatesByVendorAreTheActiveOnesOfThatVendorAndKind()
        {
            var session = FakeApi.SignIn();
            FakeApi.Instance.Answers["p_templates_get"] = FakeApi.Table(Columns,
                Row("current", "V1", true, -1, 1, false),
                Row("expired", "v1", true, -10, -1, false),
                Row("not yet", "V1", true, 1, 10, false),
                Row("no end", "V1", true, -1, null, false),
                Row("inactive", "V1", false, -1, 1, false),
                Row("other vendor", "V2", true, -1, 1, false),
                Row("lines only", "v1", true, 0, 0, true));
            var templates = new AccountingTemplatesClass(session, false);

            Assert.Equal(new[] { "current" }, templates.GetTemplatesByVendor("v1").Select(t => t.Name));
            Assert.Equal(new[] { "lines only" }, templates.GetTemplatesByVendor("V1", true).Select(t => t.Name));
            Assert.Equal(new[] { "current", "other vendor", "lines only" }, templates.GetAccountingTemplates().Where(templates.IsTemplateActive).Select(t => t.Name));
        }

        [Fact]
        public void ATemplateRowThatCannotBeReadEndsTheLoadWithoutThrowing()
        {
            var session = FakeApi.SignIn();
            FakeApi.Instance.Answers["p_templates_get"] = FakeApi.Table(Columns,
                Row("good", "V1", true, -1, 1, false),
                Row("bad amount", "V1", true, -1, 1, false, amount: "n/a"),
                Row("after", "V1", true, -1, 1, false));
            var templates = new AccountingTemplatesClass(session, false);

            Assert.Equal(new[] { "good" }, templates.GetAccountingTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload).Select(t => t.Name));
        }
    }
}
