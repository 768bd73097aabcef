/*
 * Shows the active contract alarms as a vertical list of AlarmItemControl entries inside the flow
 * panel. Initialize loads the rows through a stored procedure, builds one entry per row and then
 * measures the list, so ControlHeight and AlarmCount are only meaningful after it has run.
 * Double-clicking an entry raises ShowContractItem with the alarm ID. Discarding an entry calls a
 * second procedure, drops the entry and raises Updated with the remaining count.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Data.SqlClient;
using Syveza;
using Infragistics.Win.Misc;

namespace ContractArchive
{
    public partial class DesktopAlarmControl : UserControl
    {
        /// <summary>
        /// Raised after an alarm is discarded, carrying the number of entries left in the panel.
        /// </summary>
        public event EventHandler<DesktopAlarmUpdated> Updated;
        /// <summary>
        /// Bottom edge of the last entry as measured by SetupAnchors; 0 when the list is empty.
        /// </summary>
        private int _totalHeight = 0;
        /// <summary>
        /// Set by Initialize and reused by C_RemoveAlarm, so Initialize has to run before any entry
        /// can be discarded.
        /// </summary>
        private Session _session = null;

        public DesktopAlarmControl()
        {
            InitializeComponent();
        }

        private void OnUpdated(int count)
        {
            // Exceptions thrown by subscribers are reported through the shared session instead of
            // propagating back into the remove handler.
            try
            {
                if (Updated != null)
                    Updated(this, new DesktopAlarmUpdated(count));
            } catch (Exception ex) {
                SharedSession.Session.Exceptions.Report("DesktopAlarmControl.OnUpdated: " + ex.Message, ex);
            }
        }

        /// <summary>
        /// Open the contract item
        /// </summary>
        public event ShowContractItemEventHandler ShowContractItem;
        public void OnShowContractItem(Guid id) { if (ShowContractItem != null) ShowContractItem.Invoke(id); }

        /// <summary>
        /// Method returns property with desired control height
        /// </summary>
        public int ControlHeight { get { return _totalHeight; } }

        /// <summary>
        /// Method returns number of active alarms
        /// </summary>
        public int AlarmCount { get { return flpListBox.Controls.Count; } }

        /// <summary>
        /// Loads the active alarms and fills the list with them
        /// </summary>
        public void Initialize(Session session)
        {
            _session = session;

            // Clear controls
            flpListBox.Controls.Clear();

            DataSet set = _session.Invoices.ExecuteSp("p_Contract_Get_DesktopAlarms", (SqlParameter[])null);
            if (set != null)
            {
                foreach(DataRow row in set.Tables[0].Rows)
                {
                    // Missing dates become the current time, a missing ID becomes Guid.Empty and a
                    // missing number becomes 0, following the extension converters.
                    ContractAlarmInfo ContractItem = new ContractAlarmInfo();
                    ContractItem.ID = row["id"].AsGuid();
                    ContractItem.ContractNo = row["ContractNo"].ToString();
                    ContractItem.ContractId = row["ContractId"].AsInteger();
                    ContractItem.VendorName = row["VendorName"].ToString();
                    ContractItem.AlarmType = row["AlarmCode"].AsInteger();
                    ContractItem.Expire = row["ExpireDate"].AsDate();
                    ContractItem.Renegotiation = row["RenegotiationDate"].AsDate();
                    ContractItem.Terminiation = row["TerminationDate"].AsDate();

                    ContractArchive.AlarmItemControl c = new ContractArchive.AlarmItemControl();

                    c.ContractItem = ContractItem;
                    // The name is the alarm ID as text, and RemoveItemControl finds the entry
                    // again by this name.
                    c.Name = ContractItem.ID.ToString();
                    c.BorderStyle = BorderStyle.Fixed3D;
                    c.DoubleClick += C_DoubleClick;
                    c.RemoveAlarm += C_RemoveAlarm;
                    flpListBox.Controls.Add(c);
                }
            }

            SetupAnchors();
        }

        private void C_RemoveAlarm(object sender, RemoveAlarmEventArgs e)
        {
            // The discard is stored first, then the entry is removed locally and the new count is
            // announced.
            _session.Invoices.ExecuteSp("p_DiscardDesktopAlarm", new SqlParameter("Item", e.Alarm.ID),
                new SqlParameter("AlarmType", e.Alarm.AlarmType));

            RemoveItemControl(e.Alarm.ID);
            OnUpdated(flpListBox.Controls.Count);
        }

        private void RemoveItemControl(Guid id)
        {
            for (int i = 0; i < flpListBox.Controls.Count; i++) {
                if (flpListBox.Controls[i].Name == id.ToString())
                    flpListBox.Controls.RemoveAt(i);
            }

            SetupAnchors();
        }

        private void C_DoubleClick(object sender, EventArgs e)
        {
            AlarmItemControl Ctrl = (AlarmItemControl) sender;
            ContractAlarmInfo Item = Ctrl.ContractItem;
            OnShowContractItem(Item.ID);
        }

        /// <summary>
        /// Setup anchors on controls to arrange them properly
        /// </summary>
        private void SetupAnchors()
        {
            // Example: two entries at Top 3 and 60, each 54 high, give 57 and then 114, the bottom
            // of the last entry.
            int MaxCoord = 0;

            if (flpListBox.Controls.Count > 0)
            {
                for (int i = 0; i < flpListBox.Controls.Count; i++)
                {
                    Control C = flpListBox.Controls[i];
                    if (C.Top > MaxCoord) MaxCoord = C.Top + C.Height;

                    // In a top-down flow panel, entries anchored Left and Right stretch to the
                    // widest entry, so sizing only the first one to the panel width minus a
                    // scrollbar sets the width for all of them.
                    if (i == 0)
                    {
                        C.Anchor = AnchorStyles.Top | AnchorStyles.Left;
                        C.Width = flpListBox.Width - SystemInformation.VerticalScrollBarWidth;
                    }
                    else
                        C.Anchor = AnchorStyles.Left | AnchorStyles.Right;
                }
            }

            _totalHeight = MaxCoord;
        }

        private void Tile_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            UltraTile T = (UltraTile)sender;
            MessageBox.Show(T.Caption);
        }
    }
}
