/*
 * A user control that shows a company name as a header and, below it, an accordion with one
 * collapsible entry per customer in companyLists. Each entry holds its own users accordion,
 * wrapped in a layout control inside the entry's content container. Callers set companyName and
 * companyLists, then call initialize, which builds the entries and raises the control's minimum
 * height by one accordion row per customer. Clicking an entry resizes the control to that minimum
 * plus the content height of every entry left open.
 */
using DevExpress.XtraBars.Navigation;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Interface.Properties;
using DevExpress.XtraLayout;
using DevExpress.XtraLayout.Utils;
using Syveza.BFOnline.Library.DTO;

using ToolTip = System.Windows.Forms.ToolTip;
using Button = System.Windows.Forms.Button;

namespace SyveZa.BatchFlow4.Interface.Controls {
    public partial class CompaniesSettings : UserControl {
        public string companyName { get; set; }

        public BindingSource bs = new BindingSource();
        /// <summary>
        /// Only initialize reads this list, so it must be filled before that call.
        /// </summary>
        public List<CustomerInfo> companyLists = new List<CustomerInfo>();

        public CompaniesSettings() {
            InitializeComponent();
        }

        /// <summary>
        /// Initialize company control
        /// </summary>
        public void initialize()
        {
            // companyName is copied into the header here, so it also has to be set before
            // initialize.
            lblCompanyName.Text = companyName;

            //loops through the companies received
            foreach (CustomerInfo c in companyLists)
            {
                UsersAccordion usersAccordion = new UsersAccordion();
                // Each users accordion starts with an empty user list before its Initialize runs.
                usersAccordion.users = new List<User>();
                usersAccordion.Cursor = Cursors.Hand;
                usersAccordion.Location = new Point(2, 2);
                usersAccordion.Name = $"{c.Name}Accordion";
                usersAccordion.Dock = DockStyle.Top;
                usersAccordion.Initialize();


                LayoutControlItem controlItem = new LayoutControlItem();
                controlItem.Control = usersAccordion;
                // The layout item, group, layout control, container and element are named from
                // DisplayName, while the users accordion above is named from Name.
                controlItem.Name = $"{c.DisplayName}controlItem";
                controlItem.TextVisible = false;

                LayoutControlGroup group = new LayoutControlGroup();
                group.GroupBordersVisible = false;
                group.Items.AddRange(new BaseLayoutItem[] {
                    controlItem
                });
                group.Name = $"{c.DisplayName}Root";
                group.Padding = new DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0);
                group.TextVisible = false;

                LayoutControl layoutControl = new LayoutControl();
                layoutControl.Controls.Add(usersAccordion);
                layoutControl.Dock = DockStyle.Fill;
                layoutControl.Location = new Point(0, 0);
                layoutControl.Name = $"{c.DisplayName}Layout";
                layoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = new Rectangle(2899, 250, 650, 400);
                layoutControl.Root = group;
                layoutControl.Size = new Size(839, 144);
                layoutControl.TabIndex = 1;
                layoutControl.Text = "";

                AccordionContentContainer container = new AccordionContentContainer();
                container.Controls.Add(layoutControl);
                container.Name = $"{c.DisplayName}Container";
                container.TabIndex = 1;
                // Once its Initialize has run, the users accordion's accordionSize sets the floor
                // for the content area shown when the entry opens.
                container.MinimumSize = usersAccordion.accordionSize;

                AccordionControlElement element = new AccordionControlElement();

                element.ContentContainer = container;
                // Entries start closed, so at first no entry adds content height to the sizing in
                // the click handler.
                element.Expanded = false;
                element.ImageOptions.SvgImage = Resources.organization_filled;
                element.Name = $"{c.DisplayName}";
                element.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item;
                element.Text = c.DisplayName;



                companiesAccordion.Elements.AddRange(new AccordionControlElement[] {
                    element
                });
            }

            // The minimum height adds one accordion row per customer to the current height. With
            // the designer height of 72, an ItemHeight of 58 and 3 customers, that gives 3 * 58 +
            // 72 = 246.
            this.MinimumSize = new Size(-1, (companyLists.Count * companiesAccordion.ItemHeight) + this.Height);

        }

        private void accordionControl1_ElementClick(object sender, DevExpress.XtraBars.Navigation.ElementClickEventArgs e) {
            var element = e.Element;
            int othersHeight = 0;
            // This sums the content heights of the other open entries so they keep their space
            // whichever way the clicked entry goes.
            foreach (AccordionControlElement other in companiesAccordion.Elements) {
                if (other != element && other.Expanded) othersHeight += other.ContentContainer.Height;
            }

            // A click on an entry not yet open is treated as opening it. With a minimum height of
            // 246, one other entry open at 150 and a clicked container of 200, the new height is
            // 596. Closing it instead gives 396.
            if (!element.Expanded) {
                var container = element.ContentContainer;
                // The current width is kept, so only the height is meant to change
                // here.
                this.Size = new Size(this.Width, this.MinimumSize.Height + othersHeight + container.Height);
            } else {
                // Collapsing returns to the height with this row closed, keeping any other opened
                // entries.
                this.Size = new Size(this.Width, this.MinimumSize.Height + othersHeight);
            }
        }
    }
}
