/*
 * Makes a DevExpress NavBarControl create company-specific subclasses for its items, groups and
 * links. CompanyControl overrides the collection factories, so items made through its collections
 * are CompanyItem and groups are CompanyGroup. Each CompanyGroup then swaps its internal link
 * collection for a CompanyLinkCollection, which wraps every inserted item in a CompanyItemLink.
 * CompanyClickedEventArgs is a separate payload naming a customer, a view to open and a flag for
 * showing only invoices missing payment.
 */
using System;
using System.ComponentModel;
using DevExpress.XtraNavBar;
using System.Reflection;
using SyveZa.BatchFlow4.Interface.Controls;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class CompanyClickedEventArgs : EventArgs
    {
        public Syveza.BFOnline.Library.DTO.CustomerInfo customerInfo { get; set; }
        public string viewNameToOpen { get; set; }
        public bool ShowOnlyMissingPaymentInvoices { get; set; }
    }
    public class CompanyControl : NavBarControl
    {
        public CompanyControl() : base()
        {
        }
        protected override NavItemCollection CreateItemCollection()
        {
            return new CompanyItemCollection(this);
        }
        protected override NavGroupCollection CreateGroupCollection()
        {
            return new CompanyGroupCollection(this);
        }

        private void InitializeComponent()
        {
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // optionsNavPane
            // 
            this.OptionsNavPane.ExpandedWidth = 140;
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }
    }
    public class CompanyItem : NavBarItem
    {
        public CompanyItem() : base()
        {
        }
        public CompanyItem(string caption) : base(caption)
        {

        }
        /// <summary>
        /// Extra text carried on each item; nothing in this file reads or sets it.
        /// </summary>
        private string serial;
        public string Serial { get { return serial; } set { serial = value; } }
    }
    public class CompanyGroup : NavBarGroup
    {
        public CompanyGroup() : base()
        {
            // Runs after the base constructor has built its own link collection, which this then
            // replaces.
            this.CreateLinkCollection();
        }
        public CompanyGroup(string caption) : base(caption)
        {
            this.CreateLinkCollection();
        }
        void CreateLinkCollection()
        {
            // Reads NavBarGroup's private itemLinks field. If no such field exists, GetField
            // returns null and the following line throws.
            FieldInfo linkCollectionField = typeof(NavBarGroup).GetField("itemLinks", BindingFlags.Instance | BindingFlags.NonPublic);
            NavLinkCollection linkCollection = (NavLinkCollection)linkCollectionField.GetValue(this);
            // The group's change handler is moved from the old collection to the replacement. The
            // group keeps reacting to link changes, and the discarded collection no longer calls
            // back into it.
            linkCollection.CollectionChanged -= new System.ComponentModel.CollectionChangeEventHandler(this.OnItemLinksCollectionChanged);
            linkCollection = new CompanyLinkCollection(this);
            linkCollection.CollectionChanged += new System.ComponentModel.CollectionChangeEventHandler(this.OnItemLinksCollectionChanged);
            linkCollectionField.SetValue(this, linkCollection);
        }
    }
    public class CompanyItemCollection : NavItemCollection
    {
        public CompanyItemCollection(NavBarControl navBar) : base(navBar)
        {
        }
        protected override DevExpress.XtraNavBar.ICollectionItem CreateItem()
        {
            return new CompanyItem();
        }
    }
    public class CompanyGroupCollection : NavGroupCollection
    {
        public CompanyGroupCollection(NavBarControl navBar) : base(navBar)
        {
        }
        protected override DevExpress.XtraNavBar.ICollectionItem CreateItem()
        {
            return new CompanyGroup();
        }
    }

    public class CompanyLinkCollection : NavLinkCollection {
        public CompanyLinkCollection(NavBarGroup group) : base(group) { }
        /// <summary>
        /// Wraps the item in a CompanyItemLink, stores it at index in the underlying list and
        /// returns the link. An item that is not a CompanyItem reaches the link constructor as
        /// null.
        /// </summary>
        public override object Insert(int index, DevExpress.XtraNavBar.ICollectionItem item)
        {
            NavBarItemLink link = new CompanyItemLink(item as CompanyItem);
            base.List.Insert(index, link);
            return link;
        }
    }
    public class CompanyItemLink : NavBarItemLink {
        public CompanyItemLink(CompanyItem item) : base(item) {} 
    }
}
