/*
 * A WinForms user control for choosing a step-flow profile from a combo box, which an optional
 * group combo can filter and a read-only text box can stand in for. Initialize subscribes once to
 * session events and loads the list. LoadProfiles rebuilds the combo with a blank first entry and
 * then reselects the stored profile. _SelectedItem is the shared state. A user choice updates it
 * through CboFlow_SelectedIndexChanged and raises SelectedChanged, while SetSelectedById and
 * SetTemplateSelectedById set it and raise the event themselves. _DisableEvents keeps programmatic
 * loads from raising the event until the user clicks or enters the combo.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Syveza.Entities;
using static Syveza.Enumerations;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.EditControls.CboSelectFlow

{
    public partial class ctrlCBOSelectFlow : UserControl
    {
        public delegate void SelectedChangedEventHandler(StepflowProfile Item);

        /// <summary>
        /// When true, CboFlow_SelectedIndexChanged ignores changes; set by programmatic loads and
        /// cleared by a click on the combo or by entering it.
        /// </summary>
        private bool _DisableEvents;
        /// <summary>
        /// Guards the one-time work in Initialize, so repeated calls only reload the list and never
        /// subscribe to the session events twice.
        /// </summary>
        private bool _HandlersCreated;
        private string _FlowGroup;

        public ctrlCBOSelectFlow()
        {
            this.Resize += ctrlCBOSelectFlow_Resize;
            _DisableEvents = false;
            _HandlersCreated = false;
            _FlowGroup = string.Empty;
            _SelectedItem = null;
            // Runs last because the designer's control property setters attach the combo, menu and
            // group handlers when InitializeComponent assigns each control.
            this.InitializeComponent();

        }

        public void Initialize()
        {
            try
            {
                if (!_HandlersCreated)
                {
                    ShowFlowGroups();
                    _HandlersCreated = true;
                    // Reloads from cache whenever flow profiles are edited, and routes profile
                    // changes made elsewhere through SetSelectedById.
                    Session.Flow.onFlowProfilesEdited += LoadProfiles;
                    Session.Invoices.onFlowProfileChange += onProfileChangedByCode;
                }

                LoadProfiles();
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report($"CtrlCBOSeletectFlow.Initialize():{ex.Message}", ex);
            }
        }

        private void ShowFlowGroups()
        {
            // The group combo appears only when the configuration key FlowShowCboGroup is exactly
            // "1" (a binary, case-sensitive compare) and the read-only box is hidden.
            if (Operators.CompareString(Session.Configuration.GetKeyValue("FlowShowCboGroup"), "1", false) == 0)
                if (!txtReadonly.Visible)
                    cboFlowGroup.Visible = true;
                else
                    cboFlowGroup.Visible = false;
            else
                cboFlowGroup.Visible = false;
        }

        private void LoadProfiles()
        {
            LoadProfiles(CollectionLoadOption.UseCache);
        }

        private void onProfileChangedByCode(Guid Profileid)
        {
            SetSelectedById(Profileid);
        }

        /// <summary>
        /// Accepts typed text only if it names a listed profile, comparing lower-cased and trimmed
        /// text, so " Invoice " matches a profile shown as "Invoice".
        /// </summary>
        private void CboFlow_Leave(object sender, EventArgs e)
        {
            if (_DisableEvents)
                return;

            foreach (StepflowProfile Prof in CboFlow.Items)
            {
                if (Operators.CompareString(Prof.ToString().ToLower().Trim(), CboFlow.Text.ToLower().Trim(), false) == 0)
                {
                    // Selecting the match raises SelectedIndexChanged, and because events are on
                    // here, that handler stores the profile and raises SelectedChanged.
                    CboFlow.SelectedItem = Prof;
                    return;
                }
            }

            // With no match, the typed text is discarded and the group list emptied.
            CboFlow.Text = string.Empty;
            cboFlowGroup.Items.Clear();

        }

        public void LoadProfiles(CollectionLoadOption Mode)
        {
            // Stays true after the load ends and is cleared only by a click on or entry into the
            // combo, so selections made during the load raise no SelectedChanged.
            _DisableEvents = true;
            CboFlow.Items.Clear();
            // A placeholder at index 0 with Id Guid.Empty, which lets the user choose no profile.
            StepflowProfile blank = new StepflowProfile(ref Session)
            {
                Active = false,
                Id = Guid.Empty,
                Name = "",
                StepFlowProfileType = Syveza.StepFlowProfileType.StepFlow
            };

            CboFlow.Items.Add(blank);
            var Profiles = Session.Flow.GetStepFlowProfiles(Mode);

            foreach (StepflowProfile Prof in Profiles)
            {
                // Only active, visible profiles are listed. When the group combo has non-blank
                // text, only profiles whose GroupName matches it (case and surrounding spaces
                // ignored) are added; blank group text adds all.
                if (Prof.Active && Prof.Visible)
                {
                    // Hvis vi ikke har valgt en gruppe skal alle medtages
                    if (Operators.CompareString(cboFlowGroup.Text.Trim(), "", false) != 0)
                    {
                        // filter groups

                        if (Operators.CompareString(Prof.GroupName.ToLower().Trim(), cboFlowGroup.Text.ToLower().Trim(), false) == 0)
                            CboFlow.Items.Add(Prof);
                    }

                    else
                    {
                        CboFlow.Items.Add(Prof);
                    }


                    // Reselects the stored profile when its Id comes back, and keeps the reloaded
                    // instance, since a reload can create new item instances.
                    if (_SelectedItem != null)
                        if (Prof.Id.Equals(_SelectedItem.Id))
                        {
                            CboFlow.SelectedItem = Prof;
                            _SelectedItem = Prof;
                        }

                }
            }

            // Falls back to the blank entry (events are off, so _SelectedItem is kept); the next
            // line then restores _SelectedItem, and leaves no profile shown if it is not in the
            // list (for example filtered out by the group).
            CboFlow.SelectedIndex = 0;
            CboFlow.SelectedItem = _SelectedItem;

        }







        /// <summary>
        /// Mirrors the read-only box's visibility and is kept out of the designer and its
        /// serialization.
        /// </summary>
        [Browsable(false)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool Readonly
        {

            get
            {
                return txtReadonly.Visible;
            }
            set
            {
                if (value)
                {
                    // Read-only mode swaps the combo for the text box and hides and empties the
                    // group list.
                    txtReadonly.Visible = true;
                    CboFlow.Visible = false;
                    CboFlow.Enabled = true;
                    cboFlowGroup.Visible = false;
                    cboFlowGroup.Items.Clear();


                }

                else
                {
                    txtReadonly.Visible = false;
                    CboFlow.Visible = true;
                    CboFlow.Enabled = true;
                    // In editable mode the combo is moved back to the top-left, and the
                    // configuration lookup in ShowFlowGroups is skipped while in the designer.
                    CboFlow.Top = 0;
                    CboFlow.Left = 0;
                    if (!this.DesignMode)
                        ShowFlowGroups();

                }
            }
        }

        private void CboFlow_Click(object sender, EventArgs e)
        {
            // A user click, or entering the combo (also with the keyboard), re-enables change events
            // that were suppressed by a programmatic load.
            _DisableEvents = false;
        }

        /// <summary>
        /// Raises SelectedChanged only for real user changes. An empty list or suppressed events
        /// return early. A null selection clears the stored item and raises the event with null.
        /// Choosing the blank entry stores it and raises the event with a profile whose Id is
        /// Guid.Empty.
        /// </summary>
        private void CboFlow_SelectedIndexChanged(object sender, EventArgs e)
        {
            try
            {
                if (CboFlow.Items.Count == 0)
                    return;

                if (_DisableEvents)
                    return;

                if (CboFlow.SelectedItem == null)
                {
                    _SelectedItem = null;
                    SelectedChangedEventHandler EV = SelectedChangedEvent;
                    if (EV != null)
                        EV(null);
                    return;
                }

                // Reselecting an item equal to the stored one raises nothing.
                if (_SelectedItem != null)

                    if (_SelectedItem.Equals((StepflowProfile)CboFlow.SelectedItem))
                        return;

                _SelectedItem = (StepflowProfile)CboFlow.SelectedItem;
                SelectedChangedEventHandler EV2 = SelectedChangedEvent;
                if (EV2 != null)
                    EV2(_SelectedItem);
            }
            catch (Exception ex)
            {
                Session.Exceptions.Report($"ctrlCBOSelectFlow.SelectedIndexChanged():{ex.Message}", ex);
            }
        }



        public Guid SelectedId
        {
            get
            {

                // Gives Guid.Empty both when nothing is stored and when the blank entry is stored,
                // and otherwise the stored profile's Id.
                return _SelectedItem == null ? (Guid)default : _SelectedItem.Id.Equals(DBNull.Value) ? (Guid)default : _SelectedItem.Id.Equals(Guid.Empty) ? (Guid)default : _SelectedItem.Id;
            }
        }

        public StepflowProfile SelectedItem
        {
            get
            {
                return _SelectedItem;
            }
        }

        /// <summary>
        /// If events are enabled, clearing the combo first runs the change handler, which raises
        /// SelectedChanged(null) before the stored item is cleared below.
        /// </summary>
        public void ClearSelected()
        {

            CboFlow.SelectedItem = null;
            _SelectedItem = null;
            cboFlowGroup.Items.Clear();

        }



        /// <summary>
        /// Selects a profile without needing or writing an invoice row. Guid.Empty returns at once
        /// and leaves the selection as it was. A matching Id raises SelectedChanged directly, even
        /// though change events are suppressed. An Id that is not in the filtered list clears the
        /// selection and raises no event.
        /// </summary>
        public void SetTemplateSelectedById(Guid FlowProfileId)
        {
            cboFlowGroup.Items.Clear();
            if (FlowProfileId == Guid.Empty)
                return;
            _DisableEvents = true;
            txtReadonly.Text = "";

            LoadProfiles();
            foreach (StepflowProfile p in CboFlow.Items)
            {
                if (p.Id.Equals(FlowProfileId))
                {
                    CboFlow.SelectedItem = p;
                    txtReadonly.Text = p.Name;
                    _SelectedItem = p;
                    SelectedChangedEventHandler EV = SelectedChangedEvent;
                    if (EV != null)
                        EV(p);
                    return;
                }
            }

            CboFlow.SelectedItem = null;
            _SelectedItem = null;
        }


        public void SetSelectedById(Guid FlowProfileId)
        {
            // Does nothing unless an invoice row is current, because a match is written into that
            // row.
            if (Session.Invoices.CurrentRow == null)
                return;
            cboFlowGroup.Items.Clear();
            if (FlowProfileId == Guid.Empty)
                return;
            _DisableEvents = true;
            txtReadonly.Text = "";

            LoadProfiles();
            foreach (StepflowProfile p in CboFlow.Items)
            {
                if (p.Id.Equals(FlowProfileId))
                {
                    CboFlow.SelectedItem = p;
                    // Stores the chosen profile's Id into the current invoice's FlowProfileId
                    // column.
                    Session.Invoices.CurrentRow["FlowProfileId"] = p.Id;
                    txtReadonly.Text = p.Name;
                    _SelectedItem = p;
                    SelectedChangedEventHandler EV = SelectedChangedEvent;
                    if (EV != null)
                        EV(p);
                    return;
                }
            }


            CboFlow.SelectedItem = null;
            _SelectedItem = null;
        }


        /// <summary>
        /// Reloads the list and reselects the current profile, which raises SelectedChanged again
        /// even when the profile did not change.
        /// </summary>
        public void RefreshData()
        {
            if (_SelectedItem == null)
                return;
            SetSelectedById(_SelectedItem.Id);

        }

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            RefreshData();

        }

        /// <summary>
        /// Group names are queried again on every drop-down, so newly added groups appear without a
        /// restart.
        /// </summary>
        private void cboFlowGroup_DropDown(object sender, EventArgs e)
        {
            LoadFlowGroups();
        }

        private void LoadFlowGroups()
        {
            Cursor = Cursors.WaitCursor;

            cboFlowGroup.Items.Clear();
            // The leading empty entry turns the group filter off in LoadProfiles.
            cboFlowGroup.Items.Add("");

            // The query returns distinct, non-null group names in sorted order.
            DataSet ds = Session.Invoices.ExecuteSQL("select groupname from stepflowprofiles group by groupname having groupname is not null order by groupname");
            try
            {
                // Any error while reading the rows is swallowed, and the names added so far stay
                // in the list.
                foreach (DataRow r in ds.Tables[0].Rows)
                    cboFlowGroup.Items.Add(r["Groupname"].ToString());

            }
            catch (Exception ex)
            {
            }

            Cursor = Cursors.Default;
        }



        /// <summary>
        /// Picking a group rebuilds the profile list from cache under the new filter.
        /// </summary>
        private void cboFlowGroup_SelectedIndexChanged(object sender, EventArgs e)
        {
            LoadProfiles();
        }

        private void ctrlCBOSelectFlow_Resize(object sender, EventArgs e)
        {
            try
            {

                // Resets the drop-down width to 300 on every resize.
                CboFlow.DropDownWidth = 300;
            }

            catch (Exception ex)
            {
            }
        }
    }
}
