/*
 * Hosts ctrlManuelFlowEdit; OK sends the control's flow data for the document in the current
 * invoice row, and the form closes with OK whether or not a row exists.
 */
using System;
using System.Data;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;
using SyveZa.BatchFlow4.Controls.ManuelFlow.Controls;

namespace SyveZa.BatchFlow4.Controls.ManuelFlow.Forms
{
    /// <summary>
    /// Builds a manual approval flow for the current document; OK creates it and starts it.
    /// </summary>
    public class frmManuelFlowEdit : HostForm
    {
        private readonly ctrlManuelFlowEdit _flowEdit = new ctrlManuelFlowEdit();

        public frmManuelFlowEdit()
        {
            Host(_flowEdit, "MANUEL_FLOW");
            AddButton("CANCEL", DialogResult.Cancel);
            AddButton("OK", DialogResult.OK, (sender, e) => CreateFlow());
        }

        private void CreateFlow()
        {
            var session = Syveza.SharedSession.Session;
            // With no current row, nothing is created.
            if (session.Invoices.CurrentRow == null)
                return;
            // The Id column must hold a Guid, or the cast throws.
            Guid documentId = (Guid)session.Invoices.CurrentRow["Id"];
            session.ApiClient.CreateManuelFlow(documentId, _flowEdit.GetFlowData(), true);
        }
    }
}
