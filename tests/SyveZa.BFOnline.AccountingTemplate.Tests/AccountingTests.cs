using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO.CustomList;
using Syveza.Tests.Shared;
using Xunit;
using AccountingTemplateEntity = Syveza.Entities.AccountingTemplate;

namespace SyveZa.BFOnline.AccountingTemplate.Tests
{
    /// <summary>An accounting template chosen on an invoice, against the server stand-in with fresh data.</summary>
    public class AccountingTests : SignedInTests
    {
        static readonly Guid Invoice = new Guid("88888888-0000-0000-0000-000000001004");

        [Fact]
        public void TheTemplateChosenOnAnInvoiceFillsItsAccountingLinesAndStartsItsFlow()
        {
            // The lines of invoice 1001 as a public custom-list template; an accounting template of its creditor names them
            // and the Standard flow.
            var kontering = _session.ApiClient.GetListProfileByName("Kontering");
            var lines = _session.ApiClient.CustomList_Template_Add(new TemplateHeader { Name = "Kontorland lines", IsPublic = true, Profile = kontering.Id, VendorNo = "5001" },
                new Guid("88888888-0000-0000-0000-000000001001"));
            var standard = _session.Flow.GetStepFlowProfiles().Single(p => p.Name == "Standard");
            var template = new AccountingTemplateEntity(ref _session)
            {
                Name = "Kontorland office", CreditorNumber = "5001", CreditorName = "Kontorland A/S", Active = true, FlowProfileId = standard.Id,
                AccountingTemplateId = lines.Id, StartDate = DateTime.Today.AddDays(-1), EndDate = DateTime.Today.AddDays(1),
            };
            new global::BFOnline.AccountingTemplate.Library.AccountingTemplatesClass(_session, false).Save(template);
            _session.ApiClient.DeleteCustomLine(new Guid("bbbbbbbb-0000-0000-0000-000000000002"), kontering.Id);

            // The invoice's template field (012 CtrlField) offers the creditor's templates and, once one is chosen, has it run.
            _session.Invoices.CurrentRow = _session.Invoices.GetItemRow(Invoice);
            Guid shown = Guid.Empty;
            _session.Invoices.onFlowProfileChange += id => shown = id; // what the Flow field's combo waits for
            using (var form = new Form())
            {
                var combo = new ctrlCBOAccountingTemplate();
                form.Controls.Add(combo);
                combo.Initialize();
                Assert.Contains("Kontorland office", combo.CboTemplate.Items.Cast<Infragistics.Win.ValueListItem>().Select(i => ((AccountingTemplateEntity)i.DataValue).Name));
                _session.Invoices.FireOnDoTemplateExecute(Invoice, template.id);
            }

            var line = Assert.Single(_session.ApiClient.GetCustomListLines(Invoice, "Kontering").Tables[0].Rows.Cast<DataRow>());
            Assert.Equal("2200", line["account"]);
            Assert.Equal(8900m, line["amount"]);
            Assert.Equal(standard.Id, _session.Flow.GetStepFlowProfileByItemId(Invoice).Id);
            Assert.Equal(standard.Id, shown);
            Assert.Equal(new[] { "anna@nordlys.example" }, _session.Flow.GetItemOwners(Invoice).Tables[0].Rows.Cast<DataRow>().Select(r => r["UserLogin"].ToString()));
        }
    }
}
