/*
 * A dialog that links the owning creditor to a user, a step-flow profile and a split identifier.
 * The constructor fills the user list and, when the configuration key SPLIT_ALL_FLOWS is "1",
 * every flow profile; otherwise flows are reloaded for each user picked. AddBtn_Click requires all
 * three fields, checks whether a changed split id already exists for the creditor, saves through
 * createSplitRelation, closes and has the CreditorControl reload its splits. Any blank fields are
 * named in a warnings dialog instead.
 */
using Syveza.BFOnline.Controls;
using Syveza.BFOnline.Library.DTO;
using static Syveza.Invoices;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Entities = Syveza.Entities;

namespace BFOnline.Creditor
{
    public partial class AddSplitRelationCreditorForm : Form
    {
        /// <summary>
        /// Split_ID is handed unchanged as the last argument of every createSplitRelation call,
        /// while _splitID holds the split text the dialog was opened with.
        /// </summary>
        private Guid Split_ID = default(Guid);
        private CreditorControl _SplitVL_Creditor = null;
        private string _splitID = "";
        private bool _useAllFlows = false;

        /// <summary>
        /// With the default splitID_value of "", the unchanged-text path in AddBtn_Click can never
        /// pass validation, so a newly typed id always goes through checkSplitID.
        /// </summary>
        public AddSplitRelationCreditorForm(Guid id, CreditorControl SplitVL_Creditor, string splitID_value = "")
        {
            InitializeComponent();
            // Only the exact string "1" enables the full flow list; any other value leaves flows
            // to be loaded per selected user.
            if (Session.Configuration.GetKeyValue("SPLIT_ALL_FLOWS") == "1") _useAllFlows = true;
            foreach (Entities.User item in Session.Users.Items())
                UserCombo.Items.Add(item.DisplayName);
            if (_useAllFlows)
                foreach (Entities.StepflowProfile item in Session.Flow.GetStepFlowProfiles(Syveza.Enumerations.CollectionLoadOption.UseCache))
                    FlowCombo.Items.Add(item.Name);
            translate();
            Split_ID = id;
            _SplitVL_Creditor = SplitVL_Creditor;
            _splitID = splitID_value;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        }

        /// <summary>
        /// Appends the non-empty first-column values of the first returned table without clearing
        /// the list first, so the caller must clear it.
        /// </summary>
        private void flowByUser(string name)
        {
            string userLogin = getLoginFromName(name);
            var dataTableCollection = Session.Flow.getFlowsByUser_V2(userLogin).Tables;
            if (dataTableCollection.Count > 0)
                if (dataTableCollection[0].Rows.Count > 0)
                {
                    foreach (DataRow item in dataTableCollection[0].Rows)
                        if (item.ItemArray[0].ToString() != string.Empty)
                            FlowCombo.Items.Add(item.ItemArray[0]);
                }
        }

        private void translate()
        {
            FlowText.Text = Session.Translate.GetText("FLOW");
            SplitText.Text = "SplitID";
            AddBtn.Text = Session.Translate.GetText("ADD");
            CancelBtn.Text = Session.Translate.GetText("CANCEL");
        }

        private void CancelBtn_Click_1(object sender, EventArgs e)
        {
            Close();
        }

        private void AddBtn_Click(object sender, EventArgs e)
        {
            string SplitID = SplitTextBox.Text;
            // Both lookups match on DisplayName; no selection yields an empty login, which fails
            // the check below.
            string userLogin = getLoginFromName(UserCombo.Text);
            Entities.User usr = getUserFromName(UserCombo.Text);
            var cusrUser = usr != null ? Session.Users.GetCompanyUserById(usr.UserId) : null;
            string flow = FlowCombo.Text;
            var controlDictionary = new Dictionary<Label, string> { { UserText, userLogin }, { FlowText, flow }, { SplitText, SplitID } };
            var emptyList = new List<string>();

            if (!(String.IsNullOrWhiteSpace(userLogin) || string.IsNullOrWhiteSpace(flow) || string.IsNullOrWhiteSpace(SplitID)))
            {
                // When the split text equals the value the dialog was opened with, the existence
                // check is skipped, so that id is saved without being reported as taken.
                if (SplitTextBox.Text == _splitID)
                {
                    Session.Users.createSplitRelation(_SplitVL_Creditor.Creditor.CreditorNumber, usr.Id, SplitID, Session.Flow.GetStepFlowprofileByName(flow).Id, Split_ID);
                    this.Close();
                    _SplitVL_Creditor.LoadSplits();
                }
                else
                {
                    DataSet dataset = Session.Users.checkSplitID(SplitID, _SplitVL_Creditor.Creditor.CreditorNumber);
                    // The id counts as free only when the first cell of the first row reads "0".
                    if (dataset.Tables[0].Rows[0].ItemArray[0].ToString() == "0")
                    {
                        Session.Users.createSplitRelation(_SplitVL_Creditor.Creditor.CreditorNumber, usr.Id, SplitID, Session.Flow.GetStepFlowprofileByName(flow).Id, Split_ID);
                        this.Close();
                        _SplitVL_Creditor.LoadSplits();
                    }
                    else
                    {
                        MessageBox.Show(Session.Translate.GetText("SPLITID_Exists"), Session.Translate.GetText("ERRORS"));
                    }
                }
            }
            else
            {
                int countEmpty = 0;
                int countControls = 0;
                foreach (var keyValue in controlDictionary)
                {
                    // Kijken of er niets is "gevuld" in de huidige keyvalue
                    if (string.IsNullOrWhiteSpace(keyValue.Value))
                    {
                        // The label's current text is listed, so FLOW shows its translated text
                        // while UserText keeps its designer text because translate never sets it.
                        emptyList.Add(keyValue.Key.Text);
                        ++countEmpty;
                    }
                    ++countControls;
                }
                frmSplitRelationWarnings frmSplitRelationWarnings = new frmSplitRelationWarnings(emptyList);
                frmSplitRelationWarnings.ShowDialog();
            }
        }

        private void UserCombo_SelectedValueChanged(object sender, EventArgs e)
        {
            // With all flows enabled the list stays fixed; otherwise it is cleared on every user
            // change so flows from the previous user do not remain.
            if (_useAllFlows == false)
            {
                FlowCombo.Items.Clear();
                if (UserCombo.Text != string.Empty) flowByUser(UserCombo.Text);
            }
        }

        /// <summary>
        /// Returns "" when no display name matches; with duplicate display names the first match
        /// wins.
        /// </summary>
        private string getLoginFromName(string name)
        {
            string result = "";
            foreach (Entities.User item in Session.Users.Items())
                if (item.DisplayName == name)
                {
                    result = item.login;
                    break;
                }
            return result;
        }

        /// <summary>
        /// Returns null when no user has this display name.
        /// </summary>
        private Entities.User getUserFromName(string name)
        {
            foreach (Entities.User item in Session.Users.Items())
                if (item.DisplayName == name) return item;
            return null;
        }
    }
}
