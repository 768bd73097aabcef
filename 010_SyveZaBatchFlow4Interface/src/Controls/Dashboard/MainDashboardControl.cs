using DevExpress.XtraEditors;
using Syveza.BFOnline.Library.DTO;
using Syveza.BFOnline.Library.DTO.Reports;
using SyveZa.BatchFlow4.Interface.Controls.Dashboard.Modules;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls.Dashboard
{
    /// <summary>
    /// The administrator's dashboard over the invoice companies the user administers: which
    /// companies and which period (kept in BaseModule's shared SelectedCompanies, StartPeriod and
    /// EndPeriod), and per creditor the number of documents received in that period and its share
    /// of all of them.
    /// </summary>
    public class MainDashboardControl : XtraUserControl
    {
        private readonly CheckedListBox lstCompanies = new CheckedListBox() { CheckOnClick = true, DisplayMember = "DisplayName", Dock = DockStyle.Left, Width = 260 };
        private readonly DateEdit dateStart = new DateEdit() { Location = new Point(10, 8), Width = 150 };
        private readonly DateEdit dateEnd = new DateEdit() { Location = new Point(170, 8), Width = 150 };
        private readonly DataGridView gridCreditors = new DataGridView() { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, RowHeadersVisible = false, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, BackgroundColor = Color.White };

        public MainDashboardControl(List<CustomerInfo> companies)
        {
            // The page is laid out with AutoSize, so it keeps at least the room its list and grid need.
            MinimumSize = new Size(800, 500);
            BaseModule.SelectedCompanies = companies.Select(x => x.Id).ToList();
            BaseModule.EndPeriod = DateTime.Today;
            BaseModule.StartPeriod = DateTime.Today.AddYears(-1);

            var top = new Panel() { Dock = DockStyle.Top, Height = 40 };
            var btnRefresh = new SimpleButton() { Location = new Point(330, 6), Size = new Size(120, 28), Text = Session.Translate.GetText("REFRESH") };
            btnRefresh.Click += (s, e) => RefreshData();
            top.Controls.AddRange(new Control[] { dateStart, dateEnd, btnRefresh });
            Controls.Add(gridCreditors);
            Controls.Add(lstCompanies);
            Controls.Add(top);

            dateStart.EditValue = BaseModule.StartPeriod;
            dateEnd.EditValue = BaseModule.EndPeriod;
            foreach (CustomerInfo company in companies)
                lstCompanies.Items.Add(company, true);
            RefreshData();
        }

        /// <summary>
        /// Takes the chosen companies and period into BaseModule and reloads the creditor report.
        /// </summary>
        public void RefreshData()
        {
            BaseModule.SelectedCompanies = lstCompanies.CheckedItems.Cast<CustomerInfo>().Select(x => x.Id).ToList();
            BaseModule.StartPeriod = dateStart.DateTime;
            BaseModule.EndPeriod = dateEnd.DateTime;

            List<ReportCreditorAnalysis> report = BaseModule.SelectedCompanies.Count == 0 ? null
                : Session.ApiClient.GetCreditorReport(BaseModule.SelectedCompanies, BaseModule.StartPeriod, BaseModule.EndPeriod);
            gridCreditors.DataSource = GetCreditorAmounts(report ?? new List<ReportCreditorAnalysis>());
        }

        /// <summary>
        /// One row per creditor over all chosen companies, most documents first. For example 30
        /// and 10 documents give "75 %" and "25 %".
        /// </summary>
        private static List<CreditorAmounts> GetCreditorAmounts(List<ReportCreditorAnalysis> report)
        {
            int total = report.Sum(x => x.oio_amount + x.pdf_amount);
            return report.GroupBy(x => x.creditor_name)
                .Select(g => new CreditorAmounts() { creditor_name = g.Key, amount = g.Sum(x => x.oio_amount + x.pdf_amount) })
                .OrderByDescending(x => x.amount)
                .Select(x => { x.percent_of_total = total == 0 ? "0 %" : Math.Round(100.0 * x.amount / total, 1) + " %"; return x; })
                .ToList();
        }
    }
}
