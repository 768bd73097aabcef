/*
 * Shows a titled list of companies, one accordion row per CompanyUserSetting sorted by name, each
 * with a single context button: remove for companies the user belongs to and add for the rest. A
 * host sets companies and user, calls Initialize, and then reads accordionSize to size its
 * container. A button click finds the company again by the Id stored on the button. It then raises
 * AddCompanyClicked or RemoveCompanyClicked with that company and the current user. The control
 * itself changes no membership; subscribers do that.
 */
using DevExpress.Utils;
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using SyveZa.BatchFlow4.Interface.DTO;
using SyveZa.BatchFlow4.Interface.Properties;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class CompaniesAccordion : UserControl
    {
        /// <summary>
        /// Source list for both the rows and the click lookups. It must be assigned before
        /// Initialize, because ordering a null list throws. Rows are built once, but clicks always
        /// search whatever list is assigned at click time.
        /// </summary>
        public List<CompanyUserSetting> companies { get; set; }
        /// <summary>
        /// Passed unchanged as SelectedUser in both events; nothing else here reads it.
        /// </summary>
        public User user { get; set; }
        /// <summary>
        /// Raised only from rows whose company the user is not a member of.
        /// </summary>
        public event EventHandler<CompanyActionEventArgs> AddCompanyClicked;
        public event EventHandler<CompanyActionEventArgs> RemoveCompanyClicked;
        /// <summary>
        /// Height the control needs to show every row, copied from MinimumSize at the end of
        /// initializeCompanies.
        /// </summary>
        public Size accordionSize { get; set; }

        public CompaniesAccordion()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Builds the rows first and then translates the header label. Call it once after companies
        /// is set, because each call appends another full set of rows.
        /// </summary>
        internal void Initialize()
        {
            initializeCompanies();
            this.lblCompanies.Text = Session.Translate.GetText("COMPANIES");
        }

        private void initializeCompanies()
        {

            // Iterates a sorted copy by CompanyName, so rows appear alphabetically whatever the
            // list order.
            foreach (CompanyUserSetting cUser in companies.OrderBy(x => x.CompanyName).ToList())
            {
                // Both buttons are created on every pass, but only the one matching the membership
                // test is attached.
                DevExpress.XtraBars.Navigation.AccordionContextButton btnRemoveCompany = new DevExpress.XtraBars.Navigation.AccordionContextButton();
                DevExpress.XtraBars.Navigation.AccordionContextButton btnAddCompany = new DevExpress.XtraBars.Navigation.AccordionContextButton();
                DevExpress.XtraBars.Navigation.AccordionControlElement accordionControlAccordionControlElement = new DevExpress.XtraBars.Navigation.AccordionControlElement();
                // Only an explicit true gets a remove button; any other value falls to the add
                // branch.
                if (cUser.IsMemberOf==true)
                {

                    btnRemoveCompany.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Inner;
                    btnRemoveCompany.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
                    btnRemoveCompany.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(186)))), ((int)(((byte)(28)))), ((int)(((byte)(104)))));
                    btnRemoveCompany.AppearanceHover.ForeColor = System.Drawing.Color.White;
                    btnRemoveCompany.AppearanceHover.Options.UseBackColor = true;
                    btnRemoveCompany.AppearanceHover.Options.UseForeColor = true;
                    btnRemoveCompany.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(162)))), ((int)(((byte)(26)))), ((int)(((byte)(91)))));
                    btnRemoveCompany.AppearanceNormal.ForeColor = System.Drawing.Color.White;
                    btnRemoveCompany.AppearanceNormal.Options.UseBackColor = true;
                    btnRemoveCompany.AppearanceNormal.Options.UseForeColor = true;
                    btnRemoveCompany.Caption = Session.Translate.GetText("REMOVE");
                    // The company Id rides on the button so BtnRemoveCompany_Click can match it
                    // against CompanyUserSetting.Id later.
                    btnRemoveCompany.Id = cUser.Id;
                    btnRemoveCompany.Name = "btnRemoveCompany";
                    btnRemoveCompany.Padding = new System.Windows.Forms.Padding(18, 2, 18, 5);
                    btnRemoveCompany.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
                    btnRemoveCompany.Click += BtnRemoveCompany_Click;
                    accordionControlAccordionControlElement.ContextButtons.Add(btnRemoveCompany);
                }
                else
                {
                    btnAddCompany.AlignmentOptions.Panel = DevExpress.Utils.ContextItemPanel.Inner;
                    btnAddCompany.AlignmentOptions.Position = DevExpress.Utils.ContextItemPosition.Far;
                    btnAddCompany.AppearanceHover.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(171)))), ((int)(((byte)(186)))), ((int)(((byte)(0)))));
                    btnAddCompany.AppearanceHover.ForeColor = System.Drawing.Color.White;
                    btnAddCompany.AppearanceHover.Options.UseBackColor = true;
                    btnAddCompany.AppearanceHover.Options.UseForeColor = true;
                    btnAddCompany.AppearanceNormal.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(198)))), ((int)(((byte)(211)))), ((int)(((byte)(0)))));
                    btnAddCompany.AppearanceNormal.ForeColor = System.Drawing.Color.White;
                    btnAddCompany.AppearanceNormal.Options.UseBackColor = true;
                    btnAddCompany.AppearanceNormal.Options.UseForeColor = true;
                    btnAddCompany.Caption = Session.Translate.GetText("ADD");
                    btnAddCompany.Id = cUser.Id;
                    btnAddCompany.Name = "btnAddCompany";
                    btnAddCompany.Padding = new System.Windows.Forms.Padding(18, 2, 18, 5);
                    btnAddCompany.Visibility = DevExpress.Utils.ContextItemVisibility.Visible;
                    btnAddCompany.Click += BtnAddCompany_Click;

                    accordionControlAccordionControlElement.ContextButtons.Add(btnAddCompany);
                }
                accordionControlAccordionControlElement.ImageOptions.SvgImage = Resources.organization_filled;
                // The row name is the company Id as text, so a row can be located by company.
                accordionControlAccordionControlElement.Name = cUser.Id.ToString();
                accordionControlAccordionControlElement.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
                accordionControlAccordionControlElement.Text = cUser.CompanyName;
                companiesAccordionControl.Elements.AddRange(new DevExpress.XtraBars.Navigation.AccordionControlElement[] {
            accordionControlAccordionControlElement});

            }
            // Adds one ItemHeight per company to the current height. With ItemHeight 32, three
            // companies and the designer height of 74, this gives 32 * 3 + 74 = 170. A width of 0
            // leaves the width unconstrained.
            this.MinimumSize = new System.Drawing.Size(0, (this.companiesAccordionControl.ItemHeight) * (companies.Count) + this.Size.Height) ;
            this.accordionSize =  this.MinimumSize;
        }

        private void BtnRemoveCompany_Click(object sender, DevExpress.Utils.ContextItemClickEventArgs e)
        {
            // Finds the company by the Id on the clicked button. If none matches, for example
            // because companies was replaced since Initialize, no event is raised.
            var requestCompany = companies.Find(x => x.Id == e.Item.Id);
            if (requestCompany != null)
            {
                // Null-conditional invoke, so a click with no subscriber does nothing.
                RemoveCompanyClicked?.Invoke(this, new CompanyActionEventArgs()
                {
                    CompanyUserSetting = requestCompany,
                    SelectedUser = user
                });
            }

        }
        private void BtnAddCompany_Click(object sender, DevExpress.Utils.ContextItemClickEventArgs e)
        {
            // Same lookup as the remove handler, keyed by the Id set on the add button.
            var requestCompany = companies.Find(x => x.Id == e.Item.Id);
            if (requestCompany != null)
            {
                AddCompanyClicked?.Invoke(this, new CompanyActionEventArgs()
                {
                    CompanyUserSetting = requestCompany,
                    SelectedUser=user
                });
            }
        }
    }
    /// <summary>
    /// Payload of both click events: the clicked company's setting and the user the control was
    /// given.
    /// </summary>
    public class CompanyActionEventArgs : EventArgs
    {
        public CompanyUserSetting CompanyUserSetting { get; set; }
        public User SelectedUser { get; set; }
    }
}
