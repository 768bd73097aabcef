/*
 * Shows the creditor list in an editable-off grid with a find box. Initialize must run after
 * construction: it applies permissions and the first search, then calls LoadData, which binds the
 * list from _credLib and has SetColumns choose and order the visible columns. Enter and double
 * click share one switch on SearchMode: when true, SendSelected stores the row's id in _SelectedId
 * and raises onSelectedCreditor, and the handler reads SelectedCreditor. When false, the row opens
 * in CreditorForm. The Risk column is drawn as a coloured icon, and its tooltip text comes from
 * the row's RisikaAssessment value.
 */
using Syveza.BFOnline.Library.DTO;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.Utils;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using System;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraEditors;
namespace BFOnline.Creditor
{
    public partial class CreditorsControl : UserControl
    {
        
        DataSet ds = null;
        /// <summary>
        /// Raised by SendSelected after _SelectedId has been set, so a handler can read
        /// SelectedCreditor to get the chosen creditor; with several rows selected it fires once
        /// per row.
        /// </summary>
        public event EventHandler onSelectedCreditor;
        /// <summary>
        /// Decides what Enter and double click do: true raises onSelectedCreditor, false opens the
        /// edit dialog.
        /// </summary>
        public bool SearchMode = false;
        /// <summary>
        /// Guid.Empty means nothing is chosen, and SelectedCreditor then returns null; SendSelected
        /// puts it back to Empty when reading an id fails.
        /// </summary>
        private Guid _SelectedId = Guid.Empty;
        /// <summary>
        /// Built once from the shared session and used both for the full list and for the lookup by
        /// id; btnUpdate_Click clears its cache.
        /// </summary>
        private Creditors _credLib = new Creditors(Syveza.SharedSession.Session);

        public CreditorsControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The Add button needs the Create permission on CREDITORS, and the whole toolbar needs
        /// Read. The find text is set before LoadData, so the first bind already shows matches for
        /// InitialSearch in Name, CVR or CreditorNumber, the columns named in the view's find
        /// options.
        /// </summary>
        public void Initialize(string InitialSearch)
        {
            BtnAdd.Visible = Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS").Create;
            ToolStrip1.Visible = Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CREDITORS").Read;
            gridView1.ApplyFindFilter(InitialSearch);            
            SetCaptions();
            LoadData();           
        }

        /// <summary>
        /// The buttons display only their image, so this text is what ToolStrip shows as their
        /// tooltip; Update and Delete keep their designer text.
        /// </summary>
        private void SetCaptions()
        {
            BtnAdd.Text = Syveza.SharedSession.Session.Translate.GetText("ADD");
            btnEdit.Text = Syveza.SharedSession.Session.Translate.GetText("EDIT");
        }

        /// <summary>
        /// Gives SetColumns a blank start, so only the columns it turns on again appear, and Note,
        /// the Date, Bol and Txt columns and the rest stay hidden.
        /// </summary>
        private void HideAllColumns()
        {
            foreach (DevExpress.XtraGrid.Columns.GridColumn x in gridView1.Columns)
            {
                x.Visible = false;
            }
        }


        /// <summary>
        /// Runs after every bind in LoadData. It hides all columns, turns on a fixed base set,
        /// adjusts for the database type, sets captions, fixes the left-to-right order and then
        /// sizes the columns.
        /// </summary>
        private void SetColumns()
        {
            try
            {
                HideAllColumns();
                gridView1.Columns["id"].Visible = false;
                gridView1.Columns["CurrencyCode"].Visible = true;
                gridView1.Columns["PaymentDays"].Visible = true;
                gridView1.Columns["PhoneNumber"].Visible = false;
                gridView1.Columns["CountryCode"].Visible = false;
                gridView1.Columns["Country"].Visible = true;
                gridView1.Columns["City"].Visible = true;
                gridView1.Columns["ZipCode"].Visible = true;
                gridView1.Columns["Address1"].Visible = true;
                gridView1.Columns["CVR"].Visible = true;
                gridView1.Columns["CreditorNumber"].Visible = true;
                gridView1.Columns["Name"].Visible = true;
                gridView1.Columns["Risk"].Visible = true;
                gridView1.Columns["RisikaAssessment"].Visible = false;
                // With DBTYPE "CONTRACTARCHIVE", payment days and both split columns are hidden.
                // Any other value shows SplitInvoice_Use only when the customer uses split.
                // SplitInvoice_FinanceAccount is hidden on every path.
                switch (Syveza.SharedSession.Session.Configuration.GetKeyValue("DBTYPE"))
                {
                    case "CONTRACTARCHIVE":
                        gridView1.Columns["PaymentDays"].Visible = false;
                        gridView1.Columns["SplitInvoice_Use"].Visible = false;
                        gridView1.Columns["SplitInvoice_FinanceAccount"].Visible = false;
                        break;
                    default:
                        if (Syveza.SharedSession.Session.Users.CustomerUsesSplit())
                        {
                            gridView1.Columns["SplitInvoice_Use"].VisibleIndex = 10;
                            gridView1.Columns["SplitInvoice_Use"].Visible = true;
                            gridView1.Columns["SplitInvoice_FinanceAccount"].Visible = false;
                        }
                        else
                        {
                            gridView1.Columns["SplitInvoice_Use"].Visible = false;
                            gridView1.Columns["SplitInvoice_FinanceAccount"].Visible = false;
                        }
                        break;
                }
                // Captions come from translation keys; CVR and Country get none here and keep the
                // grid's default caption.
                gridView1.Columns["CreditorNumber"].Caption = Syveza.SharedSession.Session.Translate.GetText("CRED_NO");
                gridView1.Columns["Name"].Caption = Syveza.SharedSession.Session.Translate.GetText("NAME");
                gridView1.Columns["Address1"].Caption = Syveza.SharedSession.Session.Translate.GetText("ADDRESS1");
                gridView1.Columns["ZipCode"].Caption = Syveza.SharedSession.Session.Translate.GetText("ZIPCODE");
                gridView1.Columns["City"].Caption = Syveza.SharedSession.Session.Translate.GetText("CITY");
                gridView1.Columns["PaymentDays"].Caption = Syveza.SharedSession.Session.Translate.GetText("CRED_PAYDAYS");
                gridView1.Columns["CurrencyCode"].Caption = Syveza.SharedSession.Session.Translate.GetText("CURRENCY");
                gridView1.Columns["Risk"].Caption = Syveza.SharedSession.Session.Translate.GetText("RISIKA");
                gridView1.Columns["SplitInvoice_Use"].Caption = Syveza.SharedSession.Session.Translate.GetText("SPLIT_INVOICE");

                // VisibleIndex values are set from highest to lowest. Each assignment shifts the
                // other columns, so setting Name = 0 last is what keeps it leftmost. A non-negative
                // index shows a column, so PaymentDays and PhoneNumber get one only while shown.
                gridView1.Columns["Risk"].VisibleIndex = 11;
                gridView1.Columns["Country"].VisibleIndex = 9;
                gridView1.Columns["CurrencyCode"].VisibleIndex = 8;
                if (gridView1.Columns["PaymentDays"].Visible) gridView1.Columns["PaymentDays"].VisibleIndex = 7;
                if (gridView1.Columns["PhoneNumber"].Visible) gridView1.Columns["PhoneNumber"].VisibleIndex = 6;
                gridView1.Columns["City"].VisibleIndex = 5;
                gridView1.Columns["ZipCode"].VisibleIndex = 4;
                gridView1.Columns["Address1"].VisibleIndex = 3;

                gridView1.Columns["CVR"].VisibleIndex = 2;
                gridView1.Columns["CreditorNumber"].VisibleIndex = 1;
                gridView1.Columns["Name"].VisibleIndex = 0;
                // Sizes by the view's Full best-fit mode, which measures at most 11 rows as set in
                // the designer.
                gridView1.BestFitColumns();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Each selected row handle has its "id" cell parsed as a Guid before the event is raised,
        /// so handlers always see the id of the row being sent. An exception during this resets the
        /// selection to Empty, but events already raised for earlier rows stay raised.
        /// </summary>
        private void SendSelected()
        {
            try
            {
                foreach (int c in gridView1.GetSelectedRows())
                {
                    Guid creditorId = new Guid(gridView1.GetRowCellValue(c, "id").ToString());
                    _SelectedId = creditorId;
                    onSelectedCreditor(this, EventArgs.Empty);
                }               
            }
            catch (Exception ex)
            {
                _SelectedId = Guid.Empty;
            }
        }

        /// <summary>
        /// The list from getCreditors is bound as the grid's DataSource. SetColumns must follow,
        /// because it sets up the columns for the data now in the view. Edit is turned off when the
        /// list is empty, e.g. Count 0 leaves only Add and Update usable.
        /// </summary>
        private async void LoadData()
        {
            var credList = _credLib.getCreditors();

            gridControl1.DataSource = credList;
            SetColumns();
            if (credList.Count == 0)
                btnEdit.Enabled = false;
            else
                btnEdit.Enabled = true;


        }
        /// <summary>
        /// Looks the creditor up through _credLib on every read instead of taking it from the grid
        /// row, and returns null while no id has been sent.
        /// </summary>
        public Syveza.BFOnline.Library.DTO.CreditorInfo SelectedCreditor
        {
            get
            {
                if (_SelectedId.Equals(Guid.Empty))
                {
                    return null;
                }
                else
                    return _credLib.Item(this._SelectedId);
            }

        }
        private void BtnAdd_Click(object sender, EventArgs e)
        {
            // This fresh instance is handed to the dialog and read again after it closes for the
            // find filter below.
            Syveza.BFOnline.Library.DTO.CreditorInfo creditor = new Syveza.BFOnline.Library.DTO.CreditorInfo();
            CreditorForm f = new CreditorForm();
            f.Initialize(creditor);
            // The list is reloaded whichever way the dialog closes. When the result is OK, the new
            // creditor's name, as the dialog filled it in, becomes the search, so the new
            // row is shown.
            DialogResult dlgRes = f.ShowDialog(this);
            LoadData();
            if (dlgRes == DialogResult.OK)
                gridView1.ApplyFindFilter(creditor.Name);
            
        }
        /// <summary>
        /// Opens a modal CreditorForm for each selected row in turn, by id. After each dialog
        /// closes, RefreshRow redraws that row from its bound item. An exception stops the loop,
        /// and rows not reached yet are not opened.
        /// </summary>
        public void EditSelected()
        {
            try
            {
                foreach (int c in gridView1.GetSelectedRows())
                {
                    Guid creditorId = new Guid(gridView1.GetRowCellValue(c, "id").ToString());
                    CreditorForm f = new CreditorForm();
                    f.Initialize(creditorId);
                    f.ShowDialog(this);
                    gridView1.RefreshRow(c);
                   
                }
                
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Asks for confirmation separately for each selected row, the last first, since a delete
        /// shifts the handles of the rows below it. A row is removed from the grid only if the
        /// server reports that the delete succeeded.
        /// </summary>
        public void DeleteSelected()
        {
            try
            {
                foreach (int c in gridView1.GetSelectedRows().OrderByDescending(h => h))
                {
                    Guid creditorId = new Guid(gridView1.GetRowCellValue(c, "id").ToString());                    
                    DialogResult delRes = MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("SURE_ASK"), Syveza.SharedSession.Session.Translate.GetText("WARNING"), MessageBoxButtons.YesNo);
                    if (delRes == DialogResult.Yes)
                        if (Syveza.SharedSession.Session.ApiClient.DeleteCreditor(creditorId))
                        {
                            // The row is removed from the grid in place; the list is not fetched
                            // again from _credLib.
                            gridView1.DeleteRow(c);
                        }
                }
                
            }
            catch (Exception)
            {
            }
        }
        
        private void btnEdit_Click(object sender, EventArgs e)
        {
            EditSelected();
        }
        private void btnDelete_Click(object sender, EventArgs e)
        {
            DeleteSelected();
        }        

        private void dg_KeyDown(object sender, KeyEventArgs e)
        {            
            if (e.KeyCode == Keys.Return)
            {
                if (SearchMode)
                {
                    SendSelected();
                }
                else
                {
                    EditSelected();
                }
                e.SuppressKeyPress = true;
            }
        }

        private void dg_CellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex > -1)
            {
                if (SearchMode)
                {
                    SendSelected();
                }
                else
                {
                    EditSelected();
                }

            }
        }

        public class SelectedCreditorEventArgs
        {
            public string SelectedCreditorName { get; set; }
            public string SelectedCreditorNo { get; set; }
        }

        /// <summary>
        /// The cache is cleared first so the LoadData that follows does not get the previously
        /// cached list back.
        /// </summary>
        private void btnUpdate_Click(object sender, EventArgs e)
        {
            _credLib.ClearCache();
            LoadData();
        }

        /// <summary>
        /// Only the Risk column is drawn here. The icon is centred on the grey image's size.
        /// Example: bounds X=100, Width=60 and a 16-pixel image give x = 100 + 30 - 8 = 122; Y=40,
        /// Height=21 give y = 40 + 10 - 8 = 42, since 21/2 is 10 in integer division.
        /// </summary>
        private void gridView1_CustomDrawCell(object sender, DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs e)
        {
            if (e.Column.FieldName == "Risk")
            {
                Image img = Properties.Resources.Risika_grey;
                Point pnt = new Point(e.Bounds.Location.X + e.Bounds.Width / 2 - img.Width / 2, e.Bounds.Location.Y + e.Bounds.Height / 2 - img.Height / 2);
                // The score comes from the row's RisikaAssessment field, not from the Risk cell
                // itself; that column stays hidden but is still bound.
                object o = gridView1.GetRowCellValue(e.RowHandle, "RisikaAssessment");
                if (o != null)
                {
                    RisikaAssessment ass = (RisikaAssessment)o;
                    // "LOW", "MEDIUM" and "HIGH" map to green, yellow and red; any other score,
                    // and a null assessment, draw grey.
                    switch (ass.GetScore())
                    {
                        case "LOW":
                            e.Cache.DrawImage(Properties.Resources.Risika_green, pnt);
                            break;
                        case "MEDIUM":
                            e.Cache.DrawImage(Properties.Resources.Risika_yellow, pnt);
                            break;
                        case "HIGH":
                            e.Cache.DrawImage(Properties.Resources.Risika_red, pnt);
                            break;
                        default:
                            e.Cache.DrawImage(Properties.Resources.Risika_grey, pnt);
                            break;
                    }
                }
                else
                {
                    e.Cache.DrawImage(Properties.Resources.Risika_grey, pnt);
                }
                e.DefaultDraw();
            }
        }

        /// <summary>
        /// Acts only when no other tooltip has been set and the pointer is over the grid. The
        /// position is hit-tested, and a tooltip is made only for a cell in the Risk column. Its
        /// text is the translated assessment status, or NO_RISIKA_DATA when the row has no
        /// assessment.
        /// </summary>
        private void toolTipController1_GetActiveObjectInfo(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e)
        {
            
            if (e.Info == null && e.SelectedControl == gridControl1)
            {
                GridView view = gridControl1.FocusedView as GridView;
                GridHitInfo info = view.CalcHitInfo(e.ControlMousePosition);
                // Compares the column's designer name, not its FieldName, so renaming colRisk
                // would stop the tooltip.
                if (info.InRowCell && info.Column.Name =="colRisk")
                {
                    object o = gridView1.GetRowCellValue(info.RowHandle, "RisikaAssessment");
                    string addDetail = Syveza.SharedSession.Session.Translate.GetText("NO_RISIKA_DATA");
                    if (o != null)
                    {
                        RisikaAssessment assessment = (RisikaAssessment)o;
                        addDetail = Syveza.SharedSession.Session.Translate.GetText(assessment.GetStatusTranslationKey());
                    }
                    // The key joins the row handle and the column, so each cell gets its own key
                    // and the tooltip changes when the pointer moves to another row.
                    String objectKey = info.RowHandle.ToString() + " - " + info.Column;
                    e.Info = new ToolTipControlInfo(objectKey, addDetail);
                }
            }
        }

        private void gridView1_RowCellClick(object sender, RowCellClickEventArgs e)
        {
            if (e.Column.AbsoluteIndex > -1)
            {
                if (SearchMode)
                {
                    SendSelected();
                }
                else { EditSelected(); }
            }
        }

        /// <summary>
        /// The location is hit-tested so that only double clicks on a row or a row cell that has a
        /// column count. Double clicks on headers, the find panel or empty space do nothing.
        /// </summary>
        private void gridView1_DoubleClick(object sender, EventArgs e)
        {
            DevExpress.Utils.DXMouseEventArgs ea = e as DevExpress.Utils.DXMouseEventArgs;
            GridView view = sender as GridView;
            GridHitInfo info = view.CalcHitInfo(ea.Location);
            if (info.InRow || info.InRowCell)
            {                
                if (info.Column != null)
                {
                    if (SearchMode)
                    {
                        SendSelected();
                    }
                    else
                    {
                        EditSelected();
                    }
                }
            }
        }

        /// <summary>
        /// Enter sends or edits the selection just like a double click, and SuppressKeyPress keeps
        /// the key from also reaching the grid. Delete goes to DeleteSelected, which asks before
        /// each row.
        /// </summary>
        private void gridView1_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Return)
            {
                if (SearchMode)
                {
                    SendSelected();
                }
                else
                {
                    EditSelected();
                }
                e.SuppressKeyPress= true;
            }
            else if (e.KeyCode == Keys.Delete)
            {
                DeleteSelected();
            }
        }

        /// <summary>
        /// BeginInvoke defers the search for the find panel until the current layout pass is over.
        /// By then the FindControl is among the grid's child controls and its edit box can be
        /// hooked.
        /// </summary>
        private void gridControl1_Layout(object sender, LayoutEventArgs e)
        {
            this.BeginInvoke(new Action(() => {
                        DevExpress.XtraGrid.GridControl gc = sender as DevExpress.XtraGrid.GridControl;
                        DevExpress.XtraGrid.Controls.FindControl searchControl = gc.Controls.OfType<DevExpress.XtraGrid.Controls.FindControl>().FirstOrDefault();
                        if (searchControl != null)
                        {
                            searchControl.FindEdit.GotFocus   += new System.EventHandler(this.FindEdit_GotFocus);
                        }}));
        }

        void FindEdit_GotFocus(object sender, System.EventArgs e)
        {
            TextEdit findEdit = sender as TextEdit;
            // Puts the caret after the existing find text, e.g. after "Acme" set by Initialize, so
            // typing adds to the search instead of replacing it.
            findEdit.SelectionStart = findEdit.Text.Length;
        }
    }
}
