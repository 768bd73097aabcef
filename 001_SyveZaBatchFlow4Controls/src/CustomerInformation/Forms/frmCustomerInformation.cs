/*
 * Edits the customer address in a PropertyGrid: it is read for the current database's customer
 * when the form is built, and OK writes back the object the grid edited in place.
 */
using System;
using System.Windows.Forms;
using Syveza;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.CustomerInformation.Forms
{
    /// <summary>
    /// Edits the address of the customer that owns the current database; OK saves it.
    /// </summary>
    public class frmCustomerInformation : HostForm
    {
        private readonly PropertyGrid _address = new PropertyGrid { Width = 420, Height = 260, ToolbarVisible = false, HelpVisible = false };
        private readonly Syveza.CustomerInformation _information = new Syveza.CustomerInformation(ref SharedSession.Session);
        /// <summary>
        /// Captured once at construction, so switching databases while the form is open does not
        /// change which customer is saved.
        /// </summary>
        private readonly Guid _customerId = SharedSession.Session.Invoices.CurrentDatabase.CustomerId;

        public frmCustomerInformation()
        {
            Host(_address, "CUSTOMER_INFORMATION");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK, (sender, e) => _information.SaveCustomerAddress(_customerId, (CustomerAddress)_address.SelectedObject));
            _address.SelectedObject = _information.GetCustomerAddress(_customerId);
        }
    }
}
