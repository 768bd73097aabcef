using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using Syveza.BFOnline.Library.DTO;
using SyveZa.BatchFlow4.Controls.OutOfOffice.Forms;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    /// <summary>
    /// Tools ▸ Out of office: the company's users who are away, against the server stand-in with
    /// fresh data, signed in to Nordlys as its administrator.
    /// </summary>
    public class ProfileTests : SignedInTests
    {
        static readonly Guid Nordlys = new Guid("11111111-0000-0000-0000-000000010001");

        [Fact]
        public void OutOfOfficeOverviewListsWhoIsAwayTodayWithTheDeputyAndTheirDocuments()
        {
            var bo = _session.Users.GetByLogin("bo@nordlys.example");
            var anna = _session.Users.CurrentUser;
            var deputy = new List<CompanyDeputyInfo> { new CompanyDeputyInfo { CompanyId = Nordlys, DeputyUser = anna.Id } };
            // Bo is away from yesterday for a week, Anna only from tomorrow.
            Assert.True(_session.ApiClient.OutOfOfficeInfo_Save(new OutOfOfficeInfo { Active = true, StartDate = DateTime.Today.AddDays(-1), EndDate = DateTime.Today.AddDays(6), companyDeputies = deputy }, bo.Id));
            Assert.True(_session.ApiClient.OutOfOfficeInfo_Save(new OutOfOfficeInfo { Active = true, StartDate = DateTime.Today.AddDays(1), EndDate = DateTime.Today.AddDays(6) }));

            using (var overview = new frmOutOfOfficeUserOverview())
            {
                var rows = Ui.Get<DataGridView>(overview, "_users").Rows.Cast<DataGridViewRow>().ToList();
                var row = Assert.Single(rows);
                Assert.Equal(new object[] { "Bo Holm", "Anna Berg" }, new[] { row.Cells[0].Value, row.Cells[1].Value });
                Assert.True((long)row.Cells[2].Value > 0);
            }
        }
    }
}
