/*
 * Shows an editable grid of list lines for the current document, with one tab per visible list
 * profile returned by the API. Initialize(session, filterTabs) subscribes to session events and
 * builds the tabs. Selecting a tab runs Initialize(session, profileName), which loads that
 * profile, sets up the header labels and rebuilds the grid columns from the profile's column
 * definitions. Setting Item loads the document's lines; grid events then validate rows through the
 * API, save added or modified rows in SaveRow and delete rows in RowDeleting. The sum of the
 * profile's amount column is compared with Amount to set the status light and raise
 * accounting-status events, while lookup columns fill their lists on worker threads tracked by
 * column name.
 */
using Syveza;
using Syveza.BFOnline.Library.DTO;
using Syveza.BFOnline.Library.DTO.CustomList;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Linq.Expressions;
using System.Diagnostics;
using System.Threading;
using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Classes;
using DevExpress.Data;
using SyveZa.BatchFlow4.Controls.Controls;
using System.Text.RegularExpressions;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using Syveza.BFOnline.Library;
using Syveza.Entities;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraGrid.Localization;
using DevExpress.Utils.Menu;
using DevExpress.UserSkins;
using DevExpress.XtraEditors;
using SyveZa.BatchFlow.View;

namespace SyveZa.BatchFlow4.Controls.CustomList
{
    public partial class ctrlCustomList : UserControl
    {
        // Private
        private Dictionary<String, Thread> _currentThreads = new Dictionary<string, Thread>();
        /// <summary>
        /// Profile of the selected tab. Its Name prefixes stored column settings and selects which
        /// lines and columns the API returns, and its Id goes with every line save, delete and
        /// validation call.
        /// </summary>
        private Profile _currentProfile;
        /// <summary>
        /// Column definitions last loaded by SetupList. getListColumn maps lowercase grid field
        /// names back to these entries to read type, mandatory, default and lookup settings.
        /// </summary>
        private List<Column> _columnList = new List<Column>();
        /// <summary>
        /// Id of the document whose lines are shown. Guid.Empty means no document: the Item setter
        /// then clears the grid's DataSource, and language or tab changes skip reloading.
        /// </summary>
        private Guid _currentItem = Guid.Empty;
        /// <summary>
        /// Tree menu item id used as the key for stored column layout and passed to validation and
        /// combo queries. Only the Item setter changes it, taking the session's current tree item.
        /// </summary>
        private Guid _currentMenuItem = Guid.Empty;
        /// <summary>
        /// Document amount set through Amount. The status light compares the list sum with it, and
        /// the rest amount is this value minus the list sum.
        /// </summary>
        private Decimal _itemAmount = 0;
        private Session _session = null;
        /// <summary>
        /// Set by ProcessGridKey on Left or Right, then read and cleared by FocusedColumnChanged to
        /// tell arrow navigation apart from other focus changes.
        /// </summary>
        private bool _arrowPressed = false;
        /// <summary>
        /// Set by the lookup editor's KeyDown for Backspace and consumed once by QueryPopUp, which
        /// then suppresses the popup.
        /// </summary>
        private bool _backPressed = false;
        /// <summary>
        /// One-shot flag: FocusedRowChanged sets it on entering the new item row, and the next
        /// ShowingEditor clears it and cancels that editor.
        /// </summary>
        private bool _keepEditorClosed = false;
        /// <summary>
        /// When true, canDelete, canEdit and canInsert all return false. Refreshed from the session
        /// in the Item setter and after a forced unlock.
        /// </summary>
        private bool _documentIsLocked = false;

        /// <summary>
        /// True when the match integration reports matched lines for the document. With it,
        /// product-line edits on document type "5" are refused.
        /// </summary>
        private bool _hasMatchedLines = false;
        private bool _matchWindowOpen = false;
        /// <summary>
        /// When non-null, setupTabs adds only profiles named here, and the Item setter's
        /// default-profile switch on a menu change is skipped.
        /// </summary>
        private string[] _filterTabs = null;

        /// <summary>
        /// Line id to "has a file" flag. HasLineFile and GetLineFile fill it, the Item setter
        /// clears it, and it spares CustomRowCellEdit an API call each time an attachment cell is
        /// drawn.
        /// </summary>
        private Dictionary<Guid, bool> _hasAttachmentCache = new Dictionary<Guid, bool>();

        /// <summary>
        /// When false, addAttachmentColumn adds nothing and existing attachment columns are left as
        /// they are.
        /// </summary>
        public bool AllowAttachmentColumn { get; set; } = true;

        /// <summary>
        /// Three shared repository items, set up once in createButtons. CustomRowCellEdit assigns
        /// one of them to each delete or attachment cell depending on rights and whether the line
        /// has a file.
        /// </summary>
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit _delBtn = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit(); 
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit _attachBtnActive = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
        private DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit _attachBtnInActive = new DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit();
        /// <summary>
        /// InitializeComponent must run before createButtons, because the button glyphs are looked
        /// up by key in svgImageCollection1, which the designer code fills.
        /// </summary>
        public ctrlCustomList()
        {
            // Registers the extra skins so that the skin name set in updateGrid and buildGrid can
            // be resolved.
            DevExpress.UserSkins.BonusSkins.Register();
            InitializeComponent();
            // GridLocalizer.Active is a static setting, so this localizer also applies to every
            // other grid in the process.
            DevExpress.XtraGrid.Localization.GridLocalizer.Active = new MyLocalizer();

            createButtons();

            gridView1.OptionsHint.ShowCellHints = true;
        }

        /// <summary>
        /// Switches to the document type's default list profile when the type changes, but only
        /// while a tree item is selected, the default is non-empty and it differs from the current
        /// profile's name.
        /// </summary>
        private void Invoices_onDocumentTypeChanged(ref int id)
        {
            Syveza.BFOnline.Library.DTO.DocumentType type = _session.Invoices.GetDocumentType();

            if (_session.Invoices.CurrentTreeItem != null)
            {
                if (_currentProfile.Name != type.DefaultListProfile && type.DefaultListProfile.Length > 0)
                {
                    selectTab(type.DefaultListProfile);
                }
            }
        }

        /// <summary>
        /// No owner name, so the owner check inside canDelete(string) is skipped and only lock,
        /// match and permission rules apply.
        /// </summary>
        public bool canDelete()
        {
            return canDelete(string.Empty);
        }

        /// <summary>
        /// Rules are checked in order: locked document or open match window refuses; with match
        /// integration, document type "5" on profile "productlines" with matched lines refuses;
        /// Execute permission allows regardless of owner; a non-empty owner must equal the user's
        /// login ignoring case; finally Delete permission decides. For example, owner "Abc" with
        /// login "abc" passes the owner step and then needs Delete.
        /// </summary>
        public bool canDelete(string ownerName)
        {
            if (_documentIsLocked)
                return false;

            if (_matchWindowOpen)
                return false;
            if (_session.ApiClient.HasMatchIntegration)
            {
                if (_session.Invoices.CurrentRow != null && _session.Invoices.CurrentRow["DocumentType"].ToString() == "5" && getListTypeName().ToLower() == "productlines" && _hasMatchedLines)
                    return false;
            }
            
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
            if (ownerName.Length > 0) if (ownerName.ToLower() != _session.Users.CurrentUser.UserLogin.ToLower()) return false;
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Delete) return true;

            return false;
        }

        public bool canEdit()
        {
            return canEdit(string.Empty);
        }

        /// <summary>
        /// Same order of checks as canDelete(string), but the last step needs Write permission
        /// instead of Delete. An empty owner name skips the owner comparison.
        /// </summary>
        public bool canEdit(string ownerName)
        {
            if (_documentIsLocked)
                return false;

            if (_matchWindowOpen)
                return false;
            if (_session.ApiClient.HasMatchIntegration)
            {
                if (_session.Invoices.CurrentRow != null && _session.Invoices.CurrentRow["DocumentType"].ToString() == "5" && getListTypeName().ToLower() == "productlines" && _hasMatchedLines)
                    return false;
            }
            
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
            if (ownerName.Length > 0 && ownerName.ToLower() != _session.Users.CurrentUser.UserLogin.ToLower()) return false;
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Write) return true;
            
            return false;
        }

        /// <summary>
        /// Same lock and match checks as canEdit, then Execute or Create permission allows. There
        /// is no owner check, since a new row has no owner yet.
        /// </summary>
        public bool canInsert()
        {
            if (_documentIsLocked)
                return false;

            if (_matchWindowOpen)
                return false;
            if (_session.ApiClient.HasMatchIntegration)
            {
                if (_session.Invoices.CurrentRow != null && _session.Invoices.CurrentRow["DocumentType"].ToString() == "5" && getListTypeName().ToLower() == "productlines" && _hasMatchedLines)
                    return false;
            }
            
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Create) return true;
            
            return false;
        }

        /// <summary>
        /// Only permissions count here; the lock and match window states are not consulted.
        /// </summary>
        public bool canView()
        {
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Execute) return true;
            if (_session.AccessControl.SecurityContextPermissions("Accounting").Read) return true;
            return false;
        }

        /// <summary>
        /// Create delete and attachment buttons
        /// </summary>
        private void createButtons()
        {
            // Buttons are cleared before one glyph button is added, and each handler is removed
            // before it is added, so calling this again leaves exactly one button and one handler
            // on each item.
            _delBtn.Buttons.Clear();
            _delBtn.Buttons.Add(new DevExpress.XtraEditors.Controls.EditorButton(ButtonPredefines.Glyph));
            _delBtn.TextEditStyle = TextEditStyles.HideTextEditor;
            _delBtn.Buttons[0].ImageOptions.SvgImage = svgImageCollection1["icons8-delete"];
            _delBtn.Buttons[0].ImageOptions.SvgImageSize = new Size(16, 16);
            _delBtn.LookAndFeel.UseDefaultLookAndFeel = false;
            _delBtn.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin;

            _delBtn.ButtonClick -= DelBtn_ButtonClick;
            _delBtn.ButtonClick += DelBtn_ButtonClick;
            
            // Shown on lines that already have a file; clicking it opens that file.
            _attachBtnActive.Buttons.Clear();
            _attachBtnActive.Buttons.Add(new EditorButton(ButtonPredefines.Glyph));
            _attachBtnActive.TextEditStyle = TextEditStyles.HideTextEditor;
            _attachBtnActive.Buttons[0].ImageOptions.SvgImage = svgImageCollection1["icons8-attached"];
            _attachBtnActive.Buttons[0].ImageOptions.SvgImageSize = new Size(16, 16);
            _attachBtnActive.LookAndFeel.UseDefaultLookAndFeel = false;
            _attachBtnActive.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin;
            _attachBtnActive.ButtonClick -= _attachBtnActive_ButtonClick;
            _attachBtnActive.ButtonClick += _attachBtnActive_ButtonClick;

            // Shown on lines without a file; clicking it lets a user with edit rights attach one.
            _attachBtnInActive.Buttons.Clear();
            _attachBtnInActive.Buttons.Add(new EditorButton(ButtonPredefines.Glyph));
            _attachBtnInActive.TextEditStyle = TextEditStyles.HideTextEditor;
            _attachBtnInActive.Buttons[0].ImageOptions.SvgImage = svgImageCollection1["icons8-attach"];
            _attachBtnInActive.Buttons[0].ImageOptions.SvgImageSize = new Size(16, 16);
            _attachBtnInActive.ReadOnly = true;
            _attachBtnInActive.LookAndFeel.UseDefaultLookAndFeel = false;
            _attachBtnInActive.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin;
            _attachBtnInActive.ButtonClick -= _attachBtnInActive_ButtonClick;
            _attachBtnInActive.ButtonClick += _attachBtnInActive_ButtonClick;
        }

        /// <summary>
        /// Hide delete column in grid
        /// </summary>
        private void hideDeleteColumn()
        {
            // Only hides the column; it stays in the Columns collection, so addDeleteColumn can
            // show it again without recreating it.
            var column = gridView1.Columns.ColumnByFieldName("DeleteRow");
            if (column != null)
            {
                column.Visible = false;
            }
        }

        /// <summary>
        /// Create and add delete column to grid
        /// </summary>
        private void addDeleteColumn()
        {
            // buildGrid clears all columns before calling this, so after each rebuild the column
            // is created again. It is an unbound string column with a fixed width of 25, pinned
            // right, and not movable, sortable or filterable; its cells get the delete button from
            // CustomRowCellEdit.
            var column = gridView1.Columns.ColumnByFieldName("DeleteRow");
            if (column == null)
            {
                column = gridView1.Columns.AddVisible("DeleteRow");
                column.UnboundType = DevExpress.Data.UnboundColumnType.String;
                column.OptionsColumn.ShowCaption = false;
                column.Width = 25;
                column.MaxWidth = 25;
                column.MinWidth = 25;
                column.OptionsColumn.TabStop = false;
                column.Fixed = FixedStyle.Right;
                column.OptionsColumn.AllowMove = false;
                column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False; //-- Sort doesn't update grid with new added row
                column.OptionsFilter.AllowFilter = false;
            }
            else
            {
                column.Visible = true;
            }
        }

        /// <summary>
        /// Create and add attachment column to grid
        /// </summary>
        private void addAttachmentColumn()
        {
            // The attachment column mirrors the delete column but is pinned left. Its cells get
            // the active or inactive attachment button from CustomRowCellEdit.
            if (AllowAttachmentColumn)
            {
                var column = gridView1.Columns.ColumnByFieldName("AttachFile");
                if (column == null)
                {
                    column = gridView1.Columns.AddVisible("AttachFile");
                    column.UnboundType = DevExpress.Data.UnboundColumnType.String;
                    column.OptionsColumn.ShowCaption = false;
                    column.Width = 25;
                    column.MaxWidth = 25;
                    column.MinWidth = 25;
                    column.Fixed = FixedStyle.Left;
                    column.OptionsColumn.TabStop = false;
                    column.OptionsColumn.AllowMove = false;
                    column.OptionsFilter.AllowFilter = false;
                    column.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False; //-- Sort doesn't update grid with new added row
                }
                else column.Visible = true;
            }
        }

        /// <summary>
        /// Builds a Document for the file id, downloads it locally and opens the local read-only
        /// copy with the shell's default program. Any failure, including a bad id, ends in a
        /// message box rather than an exception.
        /// </summary>
        private void openFile(Guid id)
        {
            try
            {
                Document document = new Document(id, ref SharedSession.Session);
                if (document != null)
                {
                    document.EnsureDownload();
                    System.Diagnostics.Process.Start(document.LocalReadonlyFilePath);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Could not open file():" + ex.Message);
            }
        }

        /// <summary>
        /// Attaches a file to an existing line that has none. It needs edit rights and a focused
        /// row other than the new item row, which has no saved id yet.
        /// </summary>
        private void _attachBtnInActive_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            if (!canEdit()) return;
            var focusedRow = gridView1.FocusedRowHandle;
            if (focusedRow == GridControl.InvalidRowHandle) return;

            if (focusedRow != GridControl.NewItemRowHandle)
            {
                DataRowView view = (DataRowView)gridView1.GetRow(focusedRow);
                DataRow row = view.Row;
                Guid lineId = new Guid(row["id"].ToString());
                // If a file is already found here, nothing happens; the dialog opens only when the
                // line has no file.
                Guid fileId = GetLineFile(_currentItem, lineId);

                if (fileId == Guid.Empty)
                {
                    AttachFileDialog af = new AttachFileDialog();
                    af.Init(_currentItem, lineId);
                    af.ShowDialog();

                    // Asked again after the dialog closes, so a cancelled dialog leaves the cell
                    // unchanged.
                    fileId = GetLineFile(_currentItem, lineId);
                    if (fileId != Guid.Empty)
                    {
                        // 1. Update Cache for this specific line
                        if (_hasAttachmentCache.ContainsKey(lineId))
                            _hasAttachmentCache[lineId] = true;

                        // 2. Update ONLY this cell to show the attached button immediately
                        GridViewInfo viewInfo = gridView1.GetViewInfo() as GridViewInfo;
                        // Swapping the editor in the current view info changes the painted cell at
                        // once, without waiting for CustomRowCellEdit to run again.
                        GridDataRowInfo rowInfo = viewInfo.RowsInfo.FindRow(gridView1.FocusedRowHandle) as GridDataRowInfo;
                        rowInfo.Cells[gridView1.FocusedColumn].Editor = _attachBtnActive;

                        // 3. Close editor
                        gridView1.CloseEditor();

                        // Lets other parts of the application react to the new attachment.
                        SharedSession.Session.Invoices.FireAttachmentAdded();
                    }
                }
            }
        }

        /// <summary>
        /// Opens the file attached to the focused line. No edit right is needed, since
        /// CustomRowCellEdit enables this button even for read-only users.
        /// </summary>
        private void _attachBtnActive_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            var focusedRow = gridView1.FocusedRowHandle;
            if (focusedRow == GridControl.InvalidRowHandle) return;

            if (focusedRow != GridControl.NewItemRowHandle)
            {
                DataRowView view = (DataRowView)gridView1.GetRow(focusedRow);
                DataRow row = view.Row;
                Guid lineId = new Guid(row["id"].ToString());

                Guid fileId = GetLineFile(_currentItem, lineId);
                openFile(fileId);
            }
        }

        /// <summary>
        /// Runs on a worker thread started by StartListLoadThread. The slow API call happens here,
        /// while assigning the DataSource and updating _currentThreads are posted to the UI thread.
        /// </summary>
        private void ListLoadThread(object data)
        {
            ThreadingClass tClass = (ThreadingClass)data;
            Thread ownThread = Thread.CurrentThread;
            // The thread argument carries the document id, profile name, column and repository
            // item to fill.
            DataSet customData = _session.ApiClient.GetCustomComboData(tClass.ItemId, tClass.ListName, tClass.Column.ColumnName);

            // The DataSource and the thread list are updated on the UI thread.
            System.Windows.Forms.MethodInvoker finish = () =>
            {
                if (customData != null && customData.Tables.Count > 0)
                {
                    tClass.ListItem.DataSource = customData.Tables[0];
                }

                Thread registered;
                // The entry is removed only when it still refers to this thread, so a newer loader
                // registered under the same column name after a rebuild keeps its entry.
                if (_currentThreads.TryGetValue(tClass.Column.ColumnName, out registered) && registered == ownThread)
                    _currentThreads.Remove(tClass.Column.ColumnName);
            };

            // BeginInvoke queues the work without blocking this worker thread.
            if (this.InvokeRequired) this.BeginInvoke(finish); else finish();
        }

        /// <summary>
        /// Aborts every running loader and empties the registry. buildGrid calls it before clearing
        /// columns, so loaders for the old columns are stopped. If aborting throws, the registry is
        /// still cleared in the catch.
        /// </summary>
        private void RemoveCurrentThreads()
        {
            try
            {
                if (_currentThreads.Count > 0)
                {
                    foreach (var item in _currentThreads)
                    {
                        item.Value.Abort();
                    }

                    _currentThreads.Clear();
                }
            }
            catch (Exception)
            {
                _currentThreads.Clear();
            }
        }

        /// <summary>
        /// At most one loader thread runs per column name. A second request while one is running is
        /// ignored. The entry is removed on the UI thread when the thread finishes.
        /// </summary>
        private void StartListLoadThread(Guid item, string listType, Column column, RepositoryItemCustomGridLookUpEdit listItem)
        {
            // A column name already present means a load is running, so this request is dropped
            // and the running loader fills its own repository item. Any exception while starting
            // is swallowed.
            try
            {
                if (_currentThreads.ContainsKey(column.ColumnName)) return;

                ThreadingClass tClass = new ThreadingClass();
                tClass.Column = column;
                tClass.ItemId = item;
                tClass.ListName = listType;
                tClass.ListItem = listItem;

                System.Threading.Thread childThread = new System.Threading.Thread(ListLoadThread);

                _currentThreads.Add(column.ColumnName, childThread);
                childThread.Start(tClass);
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Reapplies the rights-dependent options, the delete and attachment columns, the skin and
        /// the stored layout without rebuilding columns. Used when the lock, match window or
        /// document changes. The BeginUpdate and EndUpdate pair batches the changes into one
        /// repaint.
        /// </summary>
        private void updateGrid()
        {
            gridView1.BeginUpdate();

            if (canDelete()) addDeleteColumn(); else hideDeleteColumn();
            addAttachmentColumn();
            gridControl1.LookAndFeel.SetSkinStyle("The Asphalt World");

            // The new item row appears at the bottom only when inserting is allowed; otherwise
            // adding rows is switched off entirely.
            if (canInsert())
            {
                gridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True;
                gridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
            }
            else
            {
                gridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
                gridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None;
            }
            gridView1.OptionsNavigation.EnterMoveNextColumn = true;
            // Applies the stored positions, visibility and widths after all columns exist.
            reorderColumns();
            gridView1.OptionsBehavior.Editable = true;
            gridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");
            gridView1.Appearance.FocusedRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");
            gridView1.EndUpdate();
        }

        /// <summary>
        /// Rebuild order matters: loaders are stopped, columns are cleared, the delete and
        /// attachment columns are added first, then one column per definition. Field names are
        /// lowercased here, and the rest of the control looks grid columns up by lowercase name.
        /// </summary>
        private void buildGrid(List<Syveza.BFOnline.Library.DTO.CustomList.Column> columns)
        {
            RemoveCurrentThreads();

            // Reset grid to empty
            gridView1.Columns.Clear();

            gridView1.BeginUpdate();

            if (canDelete()) addDeleteColumn(); else hideDeleteColumn();
            addAttachmentColumn();
            gridControl1.LookAndFeel.SetSkinStyle("The Asphalt World");

            foreach (Column col in columns)
            {
                var column = gridView1.Columns.AddVisible(col.ColumnName.ToLower(), col.Caption);
                
                // Hidden definition columns are also removed from the customization form, so the
                // user cannot show them.
                if (!col.Visible)
                {
                    column.Visible = false;
                    column.OptionsColumn.ShowInCustomizationForm = false;
                }
                // Read-only columns cannot be focused and are skipped by Tab, so keyboard entry
                // passes over them.
                if (col.ReadOnly)
                {
                    column.OptionsColumn.ReadOnly = true;
                    column.OptionsColumn.TabStop = false;
                    column.OptionsColumn.AllowFocus = false;
                }

                // Type code 2 with IsListField gets a grid lookup editor; type code 1 gets numeric
                // formatting; type code 4 gets a date editor. Other codes keep the grid's default
                // editor.
                if (col.ColumnType == 2 && col.IsListField)
                {
                    // Is a string but isTypeField is set so build a look-up list 

                    RepositoryItemCustomGridLookUpEdit rc = new RepositoryItemCustomGridLookUpEdit();
                    rc.View.OptionsHint.ShowCellHints = true;
                    rc.Closed += RepositoryItemGridLookUpEdit_Closed;
                    rc.KeyDown += RepositoryItemGridLookUpEdit_KeyDown;
                    rc.QueryProcessKey += RepositoryItemGridLookUpEdit_QueryProcessKey;
                    rc.QueryPopUp += RepositoryItemGridLookUpEdit_QueryPopUp;
                    rc.AutoSearchComplete += RepositoryItemGridLookUpEdit_AutoSearchComplete;

                    rc.AllowNullInput = DevExpress.Utils.DefaultBoolean.True;
                    rc.NullText = "";

                    // Columns marked ListMustReloadOnEdit get their list in ShowingEditor from the
                    // current row's values. Others load once per rebuild on a worker thread, and
                    // only when visible.
                    if (!col.ListMustReloadOnEdit)
                    {
                        if (col.Visible) StartListLoadThread(_currentItem, getListTypeName(), col, rc);
                    }

                    // Return Display Value as field value.
                    rc.DisplayMember = col.LookupListReturnColumnName.ToLower();

                    // Show Value
                    rc.ValueMember = col.LookupListReturnColumnName.ToLower();

                    rc.TextEditStyle = TextEditStyles.Standard;

                    // AutoSuggest raises AutoSearchComplete, where the matching popup row gets
                    // focus.
                    rc.SearchMode = GridLookUpSearchMode.AutoSuggest;
                    column.ColumnEdit = rc;
                }
                if (col.ColumnType == 1)
                {
                    column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
                    // An empty or missing format falls back to "N2", so 1234.5 is shown with two
                    // decimals and the culture's group separator.
                    if (col.Formating == null || col.Formating.Length == 0) { column.DisplayFormat.FormatString = "N2"; } else column.DisplayFormat.FormatString = col.Formating;
                }
                if (col.ColumnType == 4)
                {
                    DevExpress.XtraEditors.Repository.RepositoryItemDateEdit dateTimeEdit = new DevExpress.XtraEditors.Repository.RepositoryItemDateEdit();
                    // Date only, without time editing; the advancing-caret mask moves to the next
                    // date part as it is typed.
                    dateTimeEdit.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.False;
                    dateTimeEdit.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret;

                    column.ColumnEdit = dateTimeEdit;
                }
            }

            if (canInsert())
            {
                gridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.True;
                gridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom;
            }
            else
            {
                gridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
                gridView1.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None;
            }
            gridView1.OptionsNavigation.EnterMoveNextColumn = true;
            reorderColumns();
            gridView1.OptionsBehavior.Editable = true;
            gridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");
            gridView1.Appearance.FocusedRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");
            gridView1.EndUpdate();
        }

        /// <summary>
        /// After Backspace, the popup is suppressed. If the text is a single character or is fully
        /// selected, the value is cleared to null, so Backspace empties the cell rather than
        /// opening the list. The flag is reset so this happens only once per key press.
        /// </summary>
        private void RepositoryItemGridLookUpEdit_QueryPopUp(object sender, CancelEventArgs e)
        {
            CustomGridLookUpEdit look = sender as CustomGridLookUpEdit;
            if (_backPressed)
            {
                _backPressed = false;
                string s = look.Text;
                if (s.Length == 1) look.EditValue = null;
                if (look.SelectionLength == s.Length) look.EditValue = null;
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Left empty; keys go through to the editor's default handling.
        /// </summary>
        private void RepositoryItemGridLookUpEdit_QueryProcessKey(object sender, QueryProcessKeyEventArgs e)
        {}

        /// <summary>
        /// Every other key resets the flag, so only a Backspace immediately before the popup query
        /// counts.
        /// </summary>
        private void RepositoryItemGridLookUpEdit_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyData == Keys.Back) _backPressed = true; else _backPressed = false;
        }

        /// <summary>
        /// Focuses the popup row whose display text equals the typed text ignoring case; otherwise
        /// it moves to the first row. Errors are swallowed, and EndUpdate sits in finally so the
        /// BeginUpdate is always matched and the view repaints.
        /// </summary>
        private void RepositoryItemGridLookUpEdit_AutoSearchComplete(object sender, LookUpEditAutoSearchCompleteEventArgs e)
        {
            // Get the GridLookUpEdit that called this event
            CustomGridLookUpEdit _editor = sender as CustomGridLookUpEdit;
            if (_editor == null) return;

            // Get the repository item from that GridLookUpEdit
            GridView view = _editor.Properties.View;
            // Update the View
            view.BeginUpdate();

            try
            {
                int sugRow = GetMatchingRow(view, e.Text);
                if (sugRow == int.MinValue)
                {
                    // No matching rows found so get first matching data, means
                    // context sensitive help now works where before it didn't
                    // because this search only worked if you did a startswith character
                    // based search
                    view.MoveFirst();
                }
                else
                {
                    view.FocusedRowHandle = sugRow;
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                // Signal end of update, repaint
                view.EndUpdate();
            }
        }

        /// <summary>
        /// Scans column by column and, within each column, row by row, so a match in an earlier
        /// column wins over an earlier row matching in a later column. Only whole-text matches
        /// ignoring case count; with no match it returns InvalidRowHandle.
        /// </summary>
        private int GetMatchingRow(GridView view, string matchedText)
        {
            foreach (GridColumn column in view.Columns)
            {
                for (int rHandle = 0; rHandle < view.RowCount; rHandle++)
                {
                    string val = view.GetRowCellDisplayText(rHandle, column)?.ToLower();
                    if (val.Equals(matchedText.ToLower()))
                    {
                        return rHandle;
                    }
                }
            }
            return GridControl.InvalidRowHandle;
        }

        /// <summary>
        /// On the new item row the pending row is discarded without asking. On a saved row the user
        /// confirms first, and DeleteRow then raises RowDeleting, where rights are checked and the
        /// line is deleted through the API.
        /// </summary>
        private void DelBtn_ButtonClick(object sender, ButtonPressedEventArgs e)
        {
            var focusedRow = gridView1.FocusedRowHandle;
            if (focusedRow == GridControl.InvalidRowHandle) return;

            if (focusedRow == GridControl.NewItemRowHandle)
            {
                gridView1.CancelUpdateCurrentRow();
            }
            else
            {
                DataRowView view = (DataRowView)gridView1.GetRow(gridView1.FocusedRowHandle);
                DataRow row = view.Row;
                Guid lineId = new Guid(row["id"].ToString());

                if (MessageBox.Show("Skal rækken slettes ?", "Slet linje", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                {
                    gridView1.DeleteRow(gridView1.FocusedRowHandle);
                }
            }
        }

        /// <summary>
        /// Takes the index of the last visible entry in the painted rows and subtracts one, which
        /// copyPrevRowValue and copyPrevRowValues use as the row above the new item row.
        /// </summary>
        private int GetLastVisibleRowHandle(GridView view)
        {
            GridViewInfo viewInfo = view.GetViewInfo() as GridViewInfo;
            return viewInfo.RowsInfo.GetLastVisibleRowIndex() - 1;
        }

        /// <summary>
        /// Shift+F8 copies the focused cell's value from the row above. For example, with row
        /// handle 3 focused it reads row 2. On row 0 the source is -1, so nothing is copied but
        /// true is still returned. The editor is opened first so the value is set into the active
        /// edit; false means an exception was swallowed.
        /// </summary>
        private bool copyPrevRowValue()
        {
            int pRowHandle = -1;
            try
            {
                if (gridView1.FocusedRowHandle == GridControl.NewItemRowHandle)
                    pRowHandle = GetLastVisibleRowHandle(gridView1);
                else pRowHandle = gridView1.FocusedRowHandle - 1;

                if (pRowHandle >= 0) // Make sure we're not at the first one
                {
                    if (!gridView1.IsEditing) gridView1.ShowEditor();
                    object value = gridView1.GetRowCellValue(pRowHandle, gridView1.FocusedColumn);
                    gridView1.SetFocusedRowCellValue(gridView1.FocusedColumn, value);
                }
                return true;
            }
            catch { return false; }
        }

        /// <summary>
        /// Alt+F8 copies every visible, non-read-only column from the row above into the focused
        /// row, using the same source row rule as copyPrevRowValue.
        /// </summary>
        private bool copyPrevRowValues()
        {
            int pRowHandle = -1;
            try
            {
                if (gridView1.FocusedRowHandle == GridControl.NewItemRowHandle)
                    pRowHandle = GetLastVisibleRowHandle(gridView1);
                else pRowHandle = gridView1.FocusedRowHandle - 1;

                if (pRowHandle >= 0) // Make sure we're not at the first one
                {
                    if (!gridView1.IsEditing) gridView1.ShowEditor();
                    foreach (GridColumn col in gridView1.Columns)
                    {
                        if (col.Visible && !col.ReadOnly)
                        {
                            object value = gridView1.GetRowCellValue(pRowHandle, col);
                            gridView1.SetFocusedRowCellValue(col, value);
                            
                        }
                    }
                }
                return true;
            }
            catch { return false; }
        }

        private void ctrlCustomList_KeyDown(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// Matches ignoring case and returns null when no definition matches or the lookup throws,
        /// for example on a null name.
        /// </summary>
        private Syveza.BFOnline.Library.DTO.CustomList.Column getListColumn(string fieldName)
        {
            try
            {
                return _columnList.FirstOrDefault(col => col.ColumnName.ToLower() == fieldName.ToLower());
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Uses "amount" when there is no profile or its AmountField is empty; otherwise the
        /// lowercased field name.
        /// </summary>
        private string getAmountField()
        {
            if (_currentProfile == null || _currentProfile.AmountField.Length == 0) return "amount";
            else return _currentProfile.AmountField.ToLower();
        }

        /// <summary>
        /// Default values may hold tokens, matched ignoring case: $Field:Name$ from the current
        /// invoice row, $NewId$ as a fresh Guid per match, $Now$ as a short date, $ObjectId$,
        /// $RestAmount$ and $User$. Example: "$RestAmount$" with item amount 100 and list sum 60
        /// becomes 40 formatted with "n2" in the current culture, then is parsed to the decimal 40
        /// when the column is decimal. Empty results and any exception give string.Empty.
        /// </summary>
        private object constructDefault(string value, Type valueType, bool convertValue)
        {
            try
            {
                if (value.Length > 0)
                {
                    if (value.Contains("$"))
                    {
                        // Without a current invoice row the whole value becomes empty, so the
                        // remaining replacements have nothing to act on and the empty-result
                        // branch returns string.Empty.
                        if (_session.Invoices.CurrentRow != null)
                            value = Regex.Replace(value, @"(?i)\$Field:(?<Name>[^:$]+)\$", Match => _session.Invoices.CurrentRow[Match.Groups["Name"].Value].ToString());
                        else
                            value = "";
                        value = Regex.Replace(value, @"(?i)\$NewId\$", Match => Guid.NewGuid().ToString());
                        value = Regex.Replace(value, @"(?i)\$Now\$", DateTime.Now.ToShortDateString());
                        value = Regex.Replace(value, @"(?i)\$ObjectId\$", _currentItem.ToString());
                        value = Regex.Replace(value, @"(?i)\$RestAmount\$", getRestAmount().ToString("n2"));
                        value = Regex.Replace(value, @"(?i)\$User\$", _session.Users.CurrentUser.UserLogin);
                    }
                }

                if (value != null && value.Length > 0)
                {
                    if (convertValue)
                    {
                        return convertedValue(valueType, value);
                    }
                    else
                    {
                        return value;
                    }
                }
                else
                    return string.Empty;
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Guid is checked first because Guid has no TypeCode of its own. The Convert calls use the
        /// current culture, and failures throw back into constructDefault, which returns
        /// string.Empty. Unlisted types keep the text.
        /// </summary>
        private object convertedValue(Type valueType, string value)
        {
            if (valueType == typeof(Guid)) return new Guid(value);
            switch (Type.GetTypeCode(valueType))
            {
                case TypeCode.Boolean:
                    return Convert.ToBoolean(value);
                case TypeCode.DateTime:
                    return Convert.ToDateTime(value);
                case TypeCode.Decimal:
                    return Convert.ToDecimal(value);
                case TypeCode.Int32:
                    return Convert.ToInt32(value);
                case TypeCode.Int64:
                    return Convert.ToInt64(value);
                default:
                    return value;

            }
        }

        /// <summary>
        /// Empty string before any profile is loaded; the API calls and translation keys built from
        /// it then use that empty name.
        /// </summary>
        private string getListTypeName()
        {
            if (_currentProfile != null) return _currentProfile.Name; else return "";
        }

        /// <summary>
        /// Stored column settings are keyed as profile name, underscore and field name, for example
        /// "kontering_amount".
        /// </summary>
        private string getPropertyPrefix()
        {
            return _currentProfile.Name + "_";
        }

        /// <summary>
        /// Item amount minus the list sum, read directly from the grid, so it must run on the UI
        /// thread. Example: 100 - 60 = 40. Any exception gives 0.
        /// </summary>
        private decimal getRestAmount()
        {
            try
            {
                return _itemAmount - ((decimal)getListSum_noThread());
            }
            catch (Exception)
            {
                return 0;
            }
        }
        
        private void gridControl1_PreviewKeyDown(object sender, PreviewKeyDownEventArgs e)
        {
        }

        /// <summary>
        /// A change in the amount column triggers a new sum and status light. A change in a lookup
        /// column asks the API for mapped values and writes them into the focused row.
        /// </summary>
        private void gridView1_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                GridView view = sender as GridView;
                if (view == null) return;

                // Update list amount label
                if (e.Column.FieldName.ToLower() == getAmountField().ToLower())
                {
                    updateListSumV2();
                }

                Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(e.Column.FieldName);
                if (col != null)
                {
                    if (col.ColumnType == 2 && col.IsListField)
                    {
                        // Check if we should update values based on a mapping
                        updateMappings(e.Column.FieldName, e.Value == null ? "": e.Value.ToString());
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Runs the mapping while the value is still being edited, so dependent cells fill before
        /// the value is posted. CellValueChanged runs it again once the value is committed.
        /// </summary>
        private void gridView1_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(e.Column.FieldName);
                if (col != null)
                {
                    if (col.ColumnType == 2 && col.IsListField)
                    {
                        // Check if we should update values based on a mapping
                        updateMappings(e.Column.FieldName, e.Value == null ? "" : e.Value.ToString());
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Reset invisible mandatory columns - is visible.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void gridView1_ColumnPositionChanged(object sender, EventArgs e)
        {
            // The sender is the moved column. A mandatory definition column that was dragged out
            // of view is made visible again. Then the index, visibility and width of every column
            // are stored, not only the moved one.
            GridColumn gridColumn = sender as GridColumn;

            Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(gridColumn.FieldName);
            if (col != null && !gridColumn.Visible && col.Mandatory)
                gridColumn.Visible = true;

            foreach (GridColumn column in gridView1.Columns)
            {
                setColumnProperty(column.FieldName, column.VisibleIndex, column.Visible, column.Width);
            }
        }

        /// <summary>
        /// Stores the layout of every column after any width change; errors are swallowed so
        /// resizing never fails.
        /// </summary>
        private void gridView1_ColumnWidthChanged(object sender, ColumnEventArgs e)
        {
            try
            {
                foreach (GridColumn column in gridView1.Columns)
                {
                    setColumnProperty(column.FieldName, column.VisibleIndex, column.Visible, column.Width);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// For a lookup column whose cell has a value but no display text, for example because the
        /// list has not loaded yet, the raw cell value is shown instead of a blank. Group rows are
        /// left unchanged.
        /// </summary>
        private void gridView1_CustomColumnDisplayText(object sender, DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs e)
        {
            try
            {
                GridView gridView = sender as GridView;

                if (e.IsForGroupRow)
                {
                    return; // bail =>
                }

                if (gridView.FocusedRowHandle != GridControl.InvalidRowHandle &&
                      e.ListSourceRowIndex != GridControl.InvalidRowHandle)
                {
                    Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(e.Column.FieldName);
                    if (col != null && col.IsListField)
                    {
                        object cell = gridView.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column.FieldName);
                        if (e.Value != null &&
                            e.Value.ToString().Length > 0)
                        {// Value != null
                            if (e.DisplayText.Length == 0) //-- DisplayText is not set by system and value must be described by display member in the grid's datasource
                                if (cell != null && cell.ToString().Length > 0) e.DisplayText = cell.ToString();
                        }// Value != null
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Focus the first bound column on the new item row and keep its editor closed.
        /// Also update the list amount label.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void gridView1_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            // When the new item row is entered, focus moves to the first bound visible column and
            // the editor stays closed: _keepEditorClosed makes the next ShowingEditor cancel once.
            // The sum is recomputed because the new item row's amount counts while it has focus.
            GridView view = sender as GridView;
            if (gridView1.FocusedRowHandle == DevExpress.XtraGrid.GridControl.NewItemRowHandle)
            {
                setFocusedRowToFirstBoundEdit();
                gridView1.HideEditor();
                _keepEditorClosed = true;
            }
            updateListSumV2();
        }

        /// <summary>
        /// Goes through the Columns collection order, not visible order, and skips the unbound
        /// delete and attachment columns. If no bound visible column exists, focus is left
        /// unchanged.
        /// </summary>
        private void setFocusedRowToFirstBoundEdit()
        {
            foreach (GridColumn gridCol in gridView1.Columns)
            {
                if (gridCol.UnboundType == DevExpress.Data.UnboundColumnType.Bound && gridCol.Visible)
                {
                    gridView1.FocusedColumn = gridCol;
                    return;
                }
            }
        }

        /// <summary>
        /// Fills definition defaults into the new row's other columns. This only happens while an
        /// editor has focus, which is the case when the row is started by typing; the focused
        /// column is skipped because ShownEditor puts its default into the editor.
        /// </summary>
        private void gridView1_InitNewRow(object sender, InitNewRowEventArgs e)
        {
            GridView view = sender as GridView;
            foreach (Syveza.BFOnline.Library.DTO.CustomList.Column col in _columnList)
            {
                if (col.DefaultValue != null &&
                    col.DefaultValue.Length > 0)// Default Value is needed
                {
                    GridColumn viewCol = view.Columns[col.ColumnName.ToLower()];
                    if (viewCol != null)
                    {
                        object value = view.GetRowCellValue(e.RowHandle, viewCol);

                        // --------------------------------
                        // Don't update the focused column
                        // --------------------------------
                        if (viewCol != view.FocusedColumn && view.IsEditorFocused)
                            view.SetRowCellValue(e.RowHandle, viewCol, constructDefault(col.DefaultValue, viewCol.ColumnType, true));

                    }
                }// Default Value is needed
            }

            updateListSumV2();
        }

        /// <summary>
        /// Any key other than the listed ones opens the focused cell's editor when the user may
        /// edit, so typing starts editing at once.
        /// </summary>
        private void gridView1_KeyDown(object sender, KeyEventArgs e)
        {
            Debug.Print("gridview1: " + e.KeyCode.ToString());
            if ((e.KeyCode != Keys.Escape && e.KeyCode != Keys.Delete && e.KeyCode != Keys.Return && e.KeyCode != Keys.Return && e.KeyCode != Keys.Control && e.KeyCode != Keys.Shift && e.KeyCode != Keys.Alt) && canEdit())
            { 
                // Just start writing
                GridView view = sender as GridView;
                view.Focus();
                view.ShowEditor();
            }
        }

        private void gridView1_LostFocus(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Cancels the delete when canDelete refuses the line's owner or the API reports failure,
        /// so the grid keeps the row. The id is read from the row's current version.
        /// </summary>
        private void gridView1_RowDeleting(object sender, DevExpress.Data.RowDeletingEventArgs e)
        {
            // Check access and rights
            DataRowView view = (DataRowView)e.Row;
            DataRow row = view.Row;

            // Check ownername
            string ownerName = row["ownername"].ToString();

            //Check if can delete
            if (!canDelete(ownerName))
            {
                e.Cancel = true;
                return;
            }

            Guid lineId = new Guid(row["id", DataRowVersion.Current].ToString());

            // Delete line -------
            if (!_session.ApiClient.DeleteCustomLine(lineId, _currentProfile.Id))
                e.Cancel = true;
        }

        /// <summary>
        /// Sends every DataTable column with its current value, plus the original value for rows
        /// that are not new. The row state picks add or update; an unchanged row sends nothing but
        /// is still accepted. AcceptChanges comes after the API call, so the next edit's original
        /// values are the saved ones. If the API throws, the message box shows and the row keeps
        /// its added or modified state.
        /// </summary>
        private void SaveRow(DataRowView rowView)
        {
            try
            {
                List<FieldData> fields = new List<FieldData>();

                // Edit row
                // ----
                if (rowView == null) return; // No selected view
                DataRow row = rowView.Row;
                foreach (DataColumn col in row.Table.Columns)
                {
                    FieldData flData = new FieldData();
                    flData.Value = row[col, DataRowVersion.Current];
                    flData.Name = col.ColumnName;
                    if (row.RowState != DataRowState.Added)
                        flData.OrigValue = row[col, DataRowVersion.Original];
                    fields.Add(flData);
                }

                Syveza.BFOnline.Library.DTO.CustomList.CustomListRowData rData = new CustomListRowData();
                rData.Fields = fields;
                rData.Id = new Guid(row["id", DataRowVersion.Current].ToString());
                rData.ItemId = _currentItem;

                if (row.RowState == DataRowState.Added)
                    _session.ApiClient.AddCustomListLine(rData, _currentProfile.Id, _session.Translate.Language);
                if (row.RowState == DataRowState.Modified)
                    _session.ApiClient.UpdateCustomListLine(rData, _currentProfile.Id, _session.Translate.Language);

                row.AcceptChanges();
                // Reports status None right away; updateListSumV2 then reports the real status
                // from its worker thread.
                _session.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.None, _currentItem);

                updateListSumV2();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, _session.Translate.GetText("ERROR"), MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Raised after ValidateRow passes, so only rows accepted by the API's validation are
        /// saved.
        /// </summary>
        private void gridView1_RowUpdated(object sender, DevExpress.XtraGrid.Views.Base.RowObjectEventArgs e)
        {
            SaveRow((DataRowView)e.Row);
        }

        /// <summary>
        /// Only bound columns are handled. A numeric value of type code 1 is replaced by formatted
        /// text for editing, for example 1234.5 with "N2" becomes two-decimal text with group
        /// separators; ValidatingEditor parses it back to a decimal.
        /// </summary>
        private void gridView1_ShownEditor(object sender, EventArgs e)
        {
            GridView view = sender as GridView;

            // Do only bound edits
            if (gridView1.FocusedColumn.UnboundType != DevExpress.Data.UnboundColumnType.Bound) return;

            Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(view.FocusedColumn.FieldName);

            if (col.ColumnType == 1 && view.ActiveEditor.EditValue != null && view.ActiveEditor.EditValue != DBNull.Value)
            {
                if (string.IsNullOrEmpty(col.Formating))
                    view.ActiveEditor.EditValue = ((decimal)view.ActiveEditor.EditValue).ToString("N2");
                else
                    view.ActiveEditor.EditValue = ((decimal)view.ActiveEditor.EditValue).ToString(col.Formating);
            }

            // An empty mandatory field is marked modified so that validation runs even when the
            // user leaves without typing.
            if (string.IsNullOrEmpty(gridView1.ActiveEditor.EditValue as string) && col.Mandatory == true)
                gridView1.ActiveEditor.IsModified = true;

            // On the new item row the column default is placed only into an empty editor, so a
            // value already typed or copied is kept.
            if (!string.IsNullOrEmpty(col.DefaultValue))
            {
                if (view.FocusedRowHandle == DevExpress.XtraGrid.GridControl.NewItemRowHandle)
                {
                    object defValue = constructDefault(col.DefaultValue, view.FocusedColumn.ColumnType, true);
                    if (defValue != null && defValue.ToString().Length > 0)
                        if (view.ActiveEditor.EditValue == null)
                        {
                            view.ActiveEditor.EditValue = defValue;
                        }
                }
            }
            if (view.ActiveEditor.EditValue != null)
            {
                // Removing before adding keeps a single handler on an editor that is shown again.
                view.ActiveEditor.KeyDown -= ActiveEditor_KeyDown;
                view.ActiveEditor.KeyDown += ActiveEditor_KeyDown;

                // Configuration value "1" puts the caret at the end; any other value selects the
                // whole text, so typing replaces it.
                if (_session.Configuration.GetKeyValue("Accounting_EditMode_Selection_No") == "1")
                {
                    ((TextEdit)view.ActiveEditor).SelectionStart = view.ActiveEditor.Text.Length;
                    ((TextEdit)view.ActiveEditor).SelectionLength = 0;
                }
                else
                {
                    ((TextEdit)view.ActiveEditor).SelectionStart = 0;
                    ((TextEdit)view.ActiveEditor).SelectionLength = view.ActiveEditor.EditValue.ToString().Length;
                }
            }

            updateListSumV2();
        }

        /// <summary>
        /// Delete and F2 are handled here. In a lookup editor Delete removes the selected text, or
        /// clears the value when nothing is selected, and empty text becomes null. In other editors
        /// the selection is removed and the caret stays where the selection began, for example
        /// "12345" with start 1 and length 2 becomes "145" with the caret at 1. With no selection a
        /// decimal value becomes 0 and is selected, and anything else gets the editor's normal
        /// Delete.
        /// </summary>
        private void ActiveEditor_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Delete)
            {
                if (sender is CustomGridLookUpEdit)
                {
                    var edit = (TextEdit)sender;
                    if (edit.EditValue != null && edit.SelectionLength > 0)
                    {
                        try
                        {
                            edit.EditValue = edit.EditValue.ToString().Remove(edit.SelectionStart, edit.SelectionLength);
                        }
                        catch
                        {
                            edit.EditValue = "";
                        }
                        if (edit.EditValue.ToString().Length == 0) edit.EditValue = null;
                    }
                    else
                        edit.EditValue = null;
                }
                else
                {
                    var edit = (TextEdit)sender;
                    if (edit.SelectionLength > 0)
                    {
                        int cPos = edit.SelectionStart;
                        edit.EditValue = edit.EditValue.ToString().Remove(edit.SelectionStart, edit.SelectionLength);
                        // If the new text is shorter than the old caret position, the caret moves
                        // to the end of the text instead.
                        if (edit.EditValue.ToString().Length >= cPos) edit.SelectionStart = cPos; else edit.SelectionStart = edit.EditValue.ToString().Length;
                    }
                    else
                    {
                        if (edit.EditValue is decimal)
                        {
                            edit.EditValue = 0;
                            edit.SelectionStart = 0;
                            edit.SelectionLength = edit.EditValue.ToString().Length;
                        }
                        else
                        {
                            e.Handled = false;
                            return;
                        }
                    }
                    if (edit.EditValue.ToString().Length == 0)
                    {
                        if (edit.EditValue is decimal) edit.EditValue = 0;
                        else edit.EditValue = null;
                    }
                }
                e.Handled = true;
            }
            // F2 sets the selection again using the same configuration rule as ShownEditor.
            if (e.KeyCode == Keys.F2)
            {
                if (_session.Configuration.GetKeyValue("Accounting_EditMode_Selection_No") == "1")
                {
                    ((TextEdit)sender).SelectionStart = ((TextEdit)sender).Text.Length;
                    ((TextEdit)sender).SelectionLength = 0;
                }
                else
                {
                    ((TextEdit)sender).SelectionStart = 0;
                    ((TextEdit)sender).SelectionLength = ((TextEdit)sender).EditValue.ToString().Length;
                }
                e.Handled = true;
            }
        }

        /// <summary>
        /// Sends the values of the bound visible columns, each with its original value set to the
        /// current one, plus the row id, to the API. The returned list names fields with an error
        /// message key each. An invalid handle returns null.
        /// </summary>
        private List<FieldValidationResult> validateRow(GridView view, int rowHandle)
        {
            if (rowHandle != GridControl.InvalidRowHandle)
            {
                List<FieldData> fields = new List<FieldData>();

                Syveza.BFOnline.Library.DTO.CustomList.CustomListRowData rData = new Syveza.BFOnline.Library.DTO.CustomList.CustomListRowData();

                foreach (GridColumn viewCol in view.Columns)
                {
                    if (viewCol.UnboundType == DevExpress.Data.UnboundColumnType.Bound && viewCol.Visible)
                    {
                        FieldData flData = new FieldData();
                        object value = view.GetRowCellValue(rowHandle, viewCol);
                        flData.Value = value;
                        flData.Name = viewCol.FieldName;
                        flData.OrigValue = value;
                        fields.Add(flData);
                    }
                }

                rData.Id = new Guid(view.GetRowCellValue(rowHandle, "id").ToString());
                rData.ItemId = _currentItem;
                rData.Fields = fields;
                
                return _session.ApiClient.ValidateCustomListLine(rData, _currentProfile.Id, _session.Translate.Language, _currentMenuItem);
            }
            return null;
        }

        /// <summary>
        /// Old column errors are cleared before new ones are set. Each result puts its translated
        /// message on the column of that name; a name with no grid column sets no error but still
        /// makes the row invalid.
        /// </summary>
        private void gridView1_ValidateRow(object sender, DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs e)
        {
            GridView view = sender as GridView;
            if (view == null) return;

            List<FieldValidationResult> result = validateRow(view, e.RowHandle);

            // Clear errors
            view.ClearColumnErrors();

            // Set new errors
            if (result.Count > 0)
            {
                foreach (var res in result)
                {
                    var col = view.Columns[res.Name];
                    if (col != null) view.SetColumnError(col, _session.Translate.GetText(res.ErrorMessage));
                }
                e.Valid = false;
                return;
            }
            else
            {
                e.Valid = true;
                return;
            }
        }

        /// <summary>
        /// For decimal, int and long columns the typed text goes through the matching Validation_
        /// method and is replaced by the parsed value, or the edit fails with a translated type
        /// error. Then the mandatory check runs. A value equal to the editor's old value is marked
        /// unmodified, so leaving it raises no row update.
        /// </summary>
        private void gridView1_ValidatingEditor(object sender, DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs e)
        {
            GridView view = sender as GridView;
            if (view == null) return;

            if (view.FocusedColumn.ColumnType == typeof(decimal))
            {
                decimal newValue = 0;
                if (e.Value == null) return;
                Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(view.FocusedColumn.FieldName);
                if (Validation_Decimal(e.Value.ToString(), col.Formating, out newValue)) e.Value = newValue;
                else
                {
                    e.Valid = false;
                    e.ErrorText = _session.Translate.GetText("CustomList_Column_Validation_Decimal_Error");
                    return;
                }
            }
            if (view.FocusedColumn.ColumnType == typeof(int))
            {
                int newValue = 0;
                if (e.Value == null) return;
                if (Validation_Integer(e.Value.ToString(), out newValue)) e.Value = newValue;
                else
                {
                    e.Valid = false;
                    e.ErrorText = _session.Translate.GetText("CustomList_Column_Validation_Integer_Error");
                    return;
                }
            }
            if (view.FocusedColumn.ColumnType == typeof(long))
            {
                long newValue = 0;
                if (e.Value == null) return;
                if (Validation_Long(e.Value.ToString(), out newValue)) e.Value = newValue;
                else
                {
                    e.Valid = false;
                    e.ErrorText = _session.Translate.GetText("CustomList_Column_Validation_Long_Error");
                    return;
                }
            }

            // Returns a translation key, or an empty string when the value passes.
            string error = validateField(view.FocusedColumn.FieldName, e.Value, view.FocusedColumn.ColumnType);

            if (error.Length > 0)
            {
                e.Valid = false;
                e.ErrorText = _session.Translate.GetText(error);
            }
            else if (Object.Equals(e.Value, view.ActiveEditor.OldEditValue))
                view.ActiveEditor.IsModified = false;
        }

        /// <summary>
        /// Binds the first table of the API result for the current document and profile. A null or
        /// empty result leaves the previous DataSource in place. Then the sum and the template
        /// buttons are refreshed.
        /// </summary>
        private void LoadData()
        {
            var linesData = _session.ApiClient.GetCustomListLines(_currentItem, getListTypeName());
            if (linesData != null && linesData.Tables.Count > 0)
                gridControl1.DataSource = linesData.Tables[0];

            updateListSumV2();
            setupTemplate();
        }

        /// <summary>
        /// Takes the stored settings for this menu item whose names begin with the profile prefix,
        /// ignoring case, and applies them in DisplayIndex order so each index is placed after the
        /// lower ones. Only columns currently visible are changed, so hidden definition columns
        /// stay hidden even when stored as visible. It returns true in every case.
        /// </summary>
        private bool reorderColumns()
        {
            var properties = _session.EditColumnProperties.GetProperties(_currentMenuItem).Where(col => col.ColumnName.ToLower().StartsWith(getPropertyPrefix().ToLower()));
            properties = properties.OrderBy(col => col.DisplayIndex);
            foreach (var property in properties)
            {
                string columnName = property.ColumnName.Replace(getPropertyPrefix(), "");
                var column = gridView1.Columns[columnName.ToLower()];
                if (column != null)
                {
                    if (column.Visible)
                    {
                        column.Visible = property.Visible;
                        column.VisibleIndex = property.DisplayIndex;
                        column.Width = property.Width;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// The width is truncated to an int, and the key is the profile prefix plus the field name.
        /// </summary>
        private bool setColumnProperty(string fieldName, int displayIndex, bool visible, double width)
        {
            _session.EditColumnProperties.SetProperty(_currentMenuItem, getPropertyPrefix() + fieldName, (int)width, visible, displayIndex);
            return true;
        }

        /// <summary>
        /// Moves itself to the UI thread with a blocking Invoke when called from a worker. Exactly
        /// one of the three comparisons matches, so one image index is set and one status event is
        /// raised. Example: item 100 and list 60 sets index 2 and reports TooMuch.
        /// </summary>
        private void updateStatusLight(decimal itemAmount, decimal listAmount)
        {
            if (lblStatusLight.InvokeRequired)
            {
                lblStatusLight.Invoke(
                    (System.Windows.Forms.MethodInvoker)(() =>
                    {
                        updateStatusLight(itemAmount, listAmount);
                    }));
                return;
            }

            // Fire accounting amount changed event
            if (itemAmount == listAmount)
            {
                lblStatusLight.ImageOptions.ImageIndex = 0;
                _session.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.Equals, _currentItem);
            }
            if (itemAmount > listAmount)
            {
                lblStatusLight.ImageOptions.ImageIndex = 2;
                _session.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.TooMuch, _currentItem);
            }
            if (itemAmount < listAmount)
            {
                lblStatusLight.ImageOptions.ImageIndex = 1;
                _session.Invoices.FireOnAccountingStatusChanged(ItemAccountingStatus.TooLittle, _currentItem);
            }
        }

        /// <summary>
        /// Each call starts its own thread, which only asks the UI thread to read the grid. Calls
        /// in quick succession run independently, and each one updates the labels and light.
        /// </summary>
        private void updateListSumV2()
        {
            Thread thread = new Thread(() => updateListSumV2Thread());
            thread.Start();
        }

        private void updateListSumV2Thread()
        {
            getListSum();
        }

        private double getListSum_noThread()
        {
            double sumValue = 0;

            string amountField = getAmountField();

            // Update existing row
            for (int rowhandle = 0; rowhandle < gridView1.DataRowCount; rowhandle++)
            {
                object value = gridView1.GetRowCellValue(rowhandle, amountField);
                if (value != null) // Value != null
                {
                    try
                    {
                        sumValue += Convert.ToDouble(value);
                    }
                    catch (Exception) { }
                } // Value != null
            }

            if (gridView1.FocusedRowHandle == GridControl.NewItemRowHandle)
            {
                object value = gridView1.GetFocusedRowCellValue(amountField);
                try
                {
                    sumValue += Convert.ToDouble(value);
                }
                catch { };
            }

            return sumValue;
        }

        /// <summary>
        /// Same sum as getListSum_noThread. From a worker thread the loop runs inside a blocking
        /// Invoke on the UI thread, and the captured sumValue is updated by the lambda before the
        /// label and light are set. Any exception is swallowed.
        /// </summary>
        private void getListSum()
        {
            try
            {
                double sumValue = 0;

                string amountField = getAmountField();

                if (gridControl1.InvokeRequired)
                {
                    gridControl1.Invoke(
                        new System.Action(() =>
                        {
                            // Update existing row
                            for (int rowhandle = 0; rowhandle < gridView1.DataRowCount; rowhandle++)
                            {
                                object value = gridView1.GetRowCellValue(rowhandle, amountField);
                                if (value != null) // Value != null
                                {
                                    try
                                    {
                                        sumValue += Convert.ToDouble(value);
                                    }
                                    catch (Exception) { }
                                } // Value != null
                            }

                            if (gridView1.FocusedRowHandle == GridControl.NewItemRowHandle)
                            {
                                object value = gridView1.GetFocusedRowCellValue(amountField);
                                try
                                {
                                    sumValue += Convert.ToDouble(value);
                                }
                                catch { };
                            }
                        }));
                }
                else
                {
                    // Update existing row
                    for (int rowhandle = 0; rowhandle < gridView1.DataRowCount; rowhandle++)
                    {
                        object value = gridView1.GetRowCellValue(rowhandle, amountField);
                        if (value != null) // Value != null
                        {
                            try
                            {
                                sumValue += Convert.ToDouble(value);
                            }
                            catch (Exception) { }
                        } // Value != null
                    }

                    if (gridView1.FocusedRowHandle == GridControl.NewItemRowHandle)
                    {
                        object value = gridView1.GetFocusedRowCellValue(amountField);
                        try
                        {
                            sumValue += Convert.ToDouble(value);
                        }
                        catch { };
                    }
                }

                // Set label value
                setListAmountLabel(sumValue);

                // Update status light
                updateStatusLight(_itemAmount, (decimal)sumValue);
            }
            catch (Exception) { }
        }

        /// <summary>
        /// The label shows the translation of the profile name plus "_Amount" and the sum in the
        /// current culture. The rest label uses getRestAmount, which sums the grid again on the UI
        /// thread.
        /// </summary>
        private void setListAmountLabel(double value)
        {
            try
            {
                if (lblListAmount.InvokeRequired)
                {
                    lblListAmount.Invoke(
                        (System.Windows.Forms.MethodInvoker)(() =>
                        {
                            setListAmountLabel(value);
                        }));
                    return;
                }
                else
                {
                    lblListAmount.Text = _session.Translate.GetText(getListTypeName() + "_Amount") + ": " + value.ToString("N", System.Globalization.CultureInfo.CurrentCulture);
                    lblRest.Text = getRestAmount().ToString("n2");
                }
            }
            catch { }
        }

        /// <summary>
        /// Sends the document id and the changed field's name and value to the API, then writes
        /// each returned field into the focused row where a grid column of that lowercase name
        /// exists. It returns true whenever it completes, and errors reach the calling handlers'
        /// catch blocks.
        /// </summary>
        private bool updateMappings(string fieldName, string value)
        {
            Syveza.BFOnline.Library.DTO.CustomList.FieldMapping currentMapping = new FieldMapping();
            currentMapping.DocumentId = _currentItem;
            currentMapping.FieldName = fieldName;
            currentMapping.FieldValue = value;
            currentMapping.fields = new List<FieldData>();
            currentMapping.fields.Add(new FieldData(fieldName, value));

            // Get mappings
            Syveza.BFOnline.Library.DTO.CustomList.FieldMapping map = _session.ApiClient.GetListFieldMappings(currentMapping);
            // Set values
            foreach (Syveza.BFOnline.Library.DTO.FieldData fd in map.fields)
            {
                GridColumn column = gridView1.Columns[fd.Name.ToLower()];
                if (column != null)
                {
                    // Set focused row cell value
                    gridView1.SetRowCellValue(gridView1.FocusedRowHandle, column, fd.Value);
                }
            }

            return true;
        }

        /// <summary>
        /// Only the mandatory rule is checked. A null value or one whose text is empty fails it;
        /// columns without a definition always pass.
        /// </summary>
        private string validateField(string columnName, object columnValue, Type columnType)
        {
            // Check if field is a custom field
            Syveza.BFOnline.Library.DTO.CustomList.Column col = getListColumn(columnName);
            if (col != null)
            {
                if (col.Mandatory && (columnValue == null || columnValue.ToString().Length == 0))
                {
                    return "CustomList_Column_Validation_Mandatory_Error";
                }
                else return ""; // No Mandatory field
            }
            else return ""; // No list column
        }

        /// <summary>
        /// The text is passed through Calculation.TryEvaluate, parsed as decimal, and then rounded
        /// by formatting with the column format and parsing back. For example, a result of 3.3333
        /// with the default "N2" becomes 3.33. A missing or empty format falls back to "N2".
        /// </summary>
        private bool Validation_Decimal(string value, string format, out decimal newValue)
        {
            string newV = "";
            newValue = 0;

            if (string.IsNullOrEmpty(format)) format = "N2";

            bool success = Calculation.TryEvaluate(value, out newV);
            if (success)
            {
                decimal newVvalue = 0;
                if (decimal.TryParse(newV, out newVvalue))
                {
                    // Formatting and parsing both use the current culture, so group separators
                    // produced by the format parse back correctly. For example, 1234.567 with "N2"
                    // comes back as 1234.57.
                    newValue = Convert.ToDecimal(newVvalue.ToString(format));
                    return true;
                }
                else return false;
            }
            else return false;
        }

        /// <summary>
        /// The evaluated text must parse as an int, so a result outside the Int32 range or with
        /// decimals fails.
        /// </summary>
        private bool Validation_Integer(string value, out int newValue)
        {
            string newV = "";
            newValue = 0;

            bool success = Calculation.TryEvaluate(value, out newV);
            if (success)
            {
                int newVvalue = 0;
                if (int.TryParse(newV, out newVvalue))
                {
                    newValue = Convert.ToInt32(newVvalue.ToString());
                    return true;
                }
                else return false;
            }
            else return false;
        }

        /// <summary>
        /// Same as Validation_Integer, but for the Int64 range.
        /// </summary>
        private bool Validation_Long(string value, out long newValue)
        {
            string newV = "";
            newValue = 0;

            bool success = Calculation.TryEvaluate(value, out newV);
            if (success)
            {
                long newVvalue = 0;
                if (long.TryParse(newV, out newVvalue))
                {
                    newValue = Convert.ToInt64(newVvalue.ToString());
                    return true;
                }

                else return false;
            }
            else return false;
        }

        /// <summary>
        /// A null filterTabs keeps any earlier filter. onDocumentTypeChanged is removed before it
        /// is added, while the other handlers are simply added, so each further call adds them once
        /// more. It ends with setupTabs, which loads the first tab's profile.
        /// </summary>
        public void Initialize(Session session, string[] filterTabs = null)
        {
            if (filterTabs != null) _filterTabs = filterTabs;
            _session = session;
            _session.Invoices.onDocumentTypeChanged -= new Invoices.onDocumentTypeChangedEventHandler(Invoices_onDocumentTypeChanged);
            _session.Invoices.onDocumentTypeChanged += new Invoices.onDocumentTypeChangedEventHandler(Invoices_onDocumentTypeChanged);

            _session.Invoices.onOpenMatchWindow += Invoices_onOpenMatchWindow;
            _session.Invoices.onCloseMatchWindow += Invoices_onCloseMatchWindow;

            _session.Translate.onLanguageChanged += Translate_onLanguageChanged;
            _session.Invoices.onClearAllCache += Invoices_onClearAllCache;
            _session.Invoices.onShowCustomListTemplateList += Invoices_onShowCustomListTemplateList;
            _session.Invoices.onShowCustomListTemplateAdd += Invoices_onShowCustomListTemplateAdd;
            _session.Invoices.onRefreshDataList += Invoices_RefreshDataList;
            _session.Invoices.onItemUnlockedByForce += Invoices_onItemUnlockedByForce;

            setupTabs();
        }

        /// <summary>
        /// While the match window is open every edit right is refused, and updateGrid removes the
        /// delete column and the new item row.
        /// </summary>
        private void Invoices_onOpenMatchWindow()
        {
            _matchWindowOpen = true;
            updateGrid();
        }

        /// <summary>
        /// Matched lines may have changed while the window was open, so they are asked for again
        /// before the rights are reapplied.
        /// </summary>
        private void Invoices_onCloseMatchWindow()
        {
            _matchWindowOpen = false;
            _hasMatchedLines = hasMatchedLines(_currentItem);
            updateGrid();
        }

        /// <summary>
        /// The lock state is read again from the session so editing can resume without reloading
        /// the document.
        /// </summary>
        private void Invoices_onItemUnlockedByForce()
        {
            _documentIsLocked = _session.Invoices.IsDocumentLocked();
            updateGrid();
        }

        /// <summary>
        /// Acts only when the button is visible, which setupTemplate allows only for template
        /// profiles.
        /// </summary>
        private void Invoices_onShowCustomListTemplateAdd()
        {
            if (btnCreateTemplate.Visible) btnCreateTemplate_Click(btnCreateTemplate, new EventArgs());
        }

        /// <summary>
        /// Same visibility rule as the create request, which also follows canInsert.
        /// </summary>
        private void Invoices_onShowCustomListTemplateList()
        {
            if (btnChooseTemplate.Visible) btnChooseTemplate_Click(btnChooseTemplate, new EventArgs());
        }

        /// <summary>
        /// Unsubscribes every session handler, including this one, so the control ignores session
        /// events until Initialize subscribes it again.
        /// </summary>
        private void Invoices_onClearAllCache()
        {
                _session.Invoices.onClearAllCache -= Invoices_onClearAllCache;
                _session.Invoices.onDocumentTypeChanged -= Invoices_onDocumentTypeChanged;
                _session.Translate.onLanguageChanged -= Translate_onLanguageChanged;
                _session.Invoices.onOpenMatchWindow -= Invoices_onOpenMatchWindow;
                _session.Invoices.onCloseMatchWindow -= Invoices_onCloseMatchWindow;
                _session.Invoices.onShowCustomListTemplateList -= Invoices_onShowCustomListTemplateList;
                _session.Invoices.onShowCustomListTemplateAdd -= Invoices_onShowCustomListTemplateAdd;
                _session.Invoices.onItemUnlockedByForce -= Invoices_onItemUnlockedByForce;
                _session.Invoices.onRefreshDataList -= Invoices_RefreshDataList;
        }

        /// <summary>
        /// Tabs are rebuilt from the API's profiles. Tag holds the profile name that later lookups
        /// compare, and Text holds the translated caption. The first page's profile is then
        /// initialized.
        /// </summary>
        private void setupTabs()
        {
            List<Profile> profiles = _session.ApiClient.GetListProfiles();
            customListTabs.TabPages.Clear();

            foreach (Profile profile in profiles)
            {
                if (_filterTabs != null && !_filterTabs.Contains(profile.Name)) continue;
                if (profile.Visible)
                {
                    var page = customListTabs.TabPages.Add(profile.Name);
                    page.Text = _session.Translate.GetColumnText("CUSTOMLIST", profile.Name, profile.Name);
                    page.Tag = profile.Name;
                }
            }

            selectTabPage(customListTabs.TabPages[0]);
        }

        /// <summary>
        /// Choosing a template also needs insert rights, while creating one only needs a template
        /// profile; both buttons are hidden otherwise.
        /// </summary>
        private void setupTemplate()
        {
            if (_currentProfile.UseTemplate)
            {
                if (canInsert()) btnChooseTemplate.Visible = true; else btnChooseTemplate.Visible = false;
                btnCreateTemplate.Visible = true;
            }
            else
            {
                btnChooseTemplate.Visible = false;
                btnCreateTemplate.Visible = false;
            }
        }

        /// <summary>
        /// Loads the named profile, publishes it to the session and sets the header. Profile name
        /// "kontering" picks image 1 for the switch button, others image 0. Attrib bit 0x4 shows
        /// the rest label, light and right separator, bit 0x2 the list amount, and bit 0x1 the item
        /// amount and left separator. SetupList then rebuilds the columns.
        /// </summary>
        public void Initialize(Session session, string profileName)
        {
            _session = session;
            if (_session != null)
            {
                _currentProfile = _session.ApiClient.GetListProfileByName(profileName);
                setupTemplate();
                _session.Invoices.CurrentCustomListProfile = _currentProfile;
                _session.Invoices.CustomListProfileChanged(ref _currentProfile);
                btnChooseTemplate.ToolTip = SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_APPLY");
                btnCreateTemplate.ToolTip = SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_CREATE");
                if (profileName.ToLower() == "kontering")
                {
                    simpleButton2.ImageOptions.ImageIndex = 1;
                    simpleButton2.ToolTip = SharedSession.Session.Translate.GetText("CUSTOMLIST_CHANGE_MENU_" + profileName);
                }
                else
                {
                    simpleButton2.ImageOptions.ImageIndex = 0;
                    simpleButton2.ToolTip = SharedSession.Session.Translate.GetText("CUSTOMLIST_CHANGE_MENU_" + profileName);
                }

                // The right separator is set here and hidden again below when bit 0x2 is clear.
                // For example, Attrib 0x4 shows the rest label and light but hides the list amount
                // and that separator.
                if ((_currentProfile.Attrib & 0x4) == 0)
                {
                    lblRest.Visible = false;
                    lblStatusLight.Visible = false;
                    svgImageBox2.Visible = false;
                }
                else
                {
                    lblRest.Visible = true;
                    lblStatusLight.Visible = true;
                    svgImageBox2.Visible = true;
                }
                if ((_currentProfile.Attrib & 0x2) == 0)
                {
                    lblListAmount.Visible = false;
                    svgImageBox2.Visible = false;
                }
                else
                {
                    lblListAmount.Visible = true;
                }

                if ((_currentProfile.Attrib & 0x1) == 0)
                {
                    lblItemAmount.Visible = false;
                    svgImageBox1.Visible = false;
                }
                else
                {
                    lblItemAmount.Visible = true;
                    svgImageBox1.Visible = true;
                }

                stackPanel1.Refresh();
                SetupList();
            }
        }

        /// <summary>
        /// Tab captions are retranslated from the profile names in Tag. With a document loaded,
        /// columns are rebuilt and lines reloaded so captions and translated data follow the new
        /// language.
        /// </summary>
        private void Translate_onLanguageChanged()
        {
            foreach (DevExpress.XtraTab.XtraTabPage page in customListTabs.TabPages)
                page.Text = _session.Translate.GetColumnText("CUSTOMLIST", page.Tag.ToString(), page.Tag.ToString());

            if (_currentItem != Guid.Empty)
            {
                SetupList();
                LoadData();
            }
        }

        /// <summary>
        /// With a field name, only that lookup column's list reloads; without one, every lookup
        /// column's list reloads. Nothing happens when no document is loaded.
        /// </summary>
        private void Invoices_RefreshDataList(string specificField = null)
        {
            if (_currentItem == Guid.Empty) return;

            else if (!string.IsNullOrEmpty(specificField))
            {
                var targetCol = _columnList
                    .Where(x => x.ColumnType == 2 && x.IsListField && x.ColumnName.ToLower() == specificField.ToLower())
                    .FirstOrDefault();

                if (targetCol != null)
                {
                    var col = gridView1.Columns.Where(x => x.FieldName == targetCol.ColumnName.ToLower()).FirstOrDefault();
                    if (col != null)
                    {
                        refreshDataForRepoEditor(col, targetCol);
                    }
                }
            }
            else
            {
                foreach (var column in _columnList.Where(x => x.ColumnType == 2 && x.IsListField))
                {
                    var col = gridView1.Columns.Where(x => x.FieldName == column.ColumnName.ToLower()).FirstOrDefault();
                    if (col != null)
                    {
                        refreshDataForRepoEditor(col, column);
                    }
                }
            }
        }

        /// <summary>
        /// The old list is cleared before the reload, so stale entries are not shown. If a loader
        /// for the column is still running, the new request is dropped and the running loader fills
        /// the list.
        /// </summary>
        private void refreshDataForRepoEditor(GridColumn col, Column column)
        {
            var repoEdit = (RepositoryItemCustomGridLookUpEdit)col.ColumnEdit;
            if (repoEdit != null)
            {
                repoEdit.DataSource = null;
                if (column.Visible) StartListLoadThread(_currentItem, getListTypeName(), column, repoEdit);
                col.ColumnEdit = repoEdit;
            }
        }

        /// <summary>
        /// Focuses the writable bound visible column with the lowest visible index and opens its
        /// editor when configuration value "1" asks for it. With no such column, Min throws on the
        /// empty list.
        /// </summary>
        public void SelectFirstWritableCell(bool value)
        {
            gridControl1.Select();
            var gridColumnFields = gridView1.VisibleColumns;

            var gridColList = gridColumnFields.ToList().Where(x => x.UnboundType == UnboundColumnType.Bound && x.Visible && !x.ReadOnly).ToList();

            int lowestIndex = gridColList.Min(x => x.VisibleIndex);

            var firstItem = gridColList.Where(x => x.VisibleIndex == lowestIndex).FirstOrDefault();
            if (firstItem != null)
            {
                gridView1.FocusedColumn = firstItem;

                if (SharedSession.Session.Configuration.GetKeyValue("OPEN_ACCOUNTING_EDITOR_ON_FOCUS").ToLower() == "1")
                {
                    gridView1.ShowEditor();
                }
            }
        }

        /// <summary>
        /// Existing columns stay when the API returns no definitions; otherwise the definitions
        /// replace _columnList and the grid is rebuilt.
        /// </summary>
        public void SetupList()
        {
            if (_session != null)
            {
                List<Column> columns = _session.ApiClient.GetListColumnsByName(getListTypeName(), _session.Translate.Language);
                if (columns != null && columns.Count > 0)
                {
                    _columnList = columns;
                    buildGrid(columns);
                }
            }
        }

        /// <summary>
        /// Committing the current row raises ValidateRow and, if it passes, RowUpdated and SaveRow.
        /// The result is true whatever the outcome.
        /// </summary>
        public bool TrySave(bool Silent)
        {
            gridView1.UpdateCurrentRow();
            return true;
        }

        public string ValidateAmountField
        {
            get
            {
                // Uses "belob" when there is no profile or its field is empty; otherwise the
                // lowercased field name.
                if (_currentProfile == null || _currentProfile.ValidateAmountField.Length == 0) return "belob";
                else return _currentProfile.ValidateAmountField.ToLower();
            }
        }

        public decimal Amount
        {
            // Ignored until a session exists. Only the label changes; the light and rest amount
            // update on the next sum. Update repaints at once.
            set
            {
                if (_session == null) return;
                _itemAmount = value;
                lblItemAmount.Text = _session.Translate.GetText("AMOUNT") + ": "+ value.ToString("N", System.Globalization.CultureInfo.CurrentCulture);
                this.Update();
            }
        }

        /// <summary>
        /// Tag is compared exactly, including case. Setting SelectedTabPage to a different page
        /// also raises SelectedPageChanged, which runs selectTabPage before the explicit call runs
        /// it again.
        /// </summary>
        private void selectTab(string tabName)
        {
            foreach (DevExpress.XtraTab.XtraTabPage tabPage in customListTabs.TabPages)
            {
                if (tabPage.Tag.ToString() == tabName)
                {
                    customListTabs.SelectedTabPage = tabPage;
                    selectTabPage(tabPage);
                    return;
                }
            }
        }

        /// <summary>
        /// Check if current document has matched items.
        /// Must only be used if match is on.
        /// </summary>
        /// <param name="itemId"></param>
        /// <returns></returns>
        private bool hasMatchedLines(Guid itemId)
        {
            // False without match integration or without a document; otherwise true when the API
            // returns at least one matched line.
            if (!_session.ApiClient.HasMatchIntegration) return false;
            if (itemId == Guid.Empty) return false;

            var matches = _session.ApiClient.GetMatchedLines(itemId);
            if (matches != null && matches.Count > 0) return true;
            return false;
        }

        /// <summary>
        /// The lock is read again for any non-empty value, even the same one. A new value resets
        /// the matched and attachment state. When the tree item changes, or when the profile
        /// differs from the document type's non-empty default, the tab switches and returns, and
        /// selectTabPage then loads the lines. Otherwise columns are built if missing, the rights
        /// are reapplied and lines load, or the grid is emptied for Guid.Empty.
        /// </summary>
        public Guid Item
        {
            get
            {
                return _currentItem;
            }
            set
            {
                if (value != Guid.Empty && _session != null)
                {
                    _documentIsLocked = _session.Invoices.IsDocumentLocked();
                }

                if (_currentItem != value)
                {
                    _hasMatchedLines = false;
                    _hasAttachmentCache.Clear();
                    _currentItem = value;
                    if (_session != null)
                    {
                        _hasMatchedLines = hasMatchedLines(value);

                        Syveza.BFOnline.Library.DTO.DocumentType type = _session.Invoices.GetDocumentType();
                        if (_session.Invoices.CurrentTreeItem != null)
                        {
                            if (_session.Invoices.CurrentTreeItem.Id != _currentMenuItem)
                            {
                                // When a tab filter is set, the default profile is not forced on a
                                // menu change, so the filtered tab stays.
                                if (_currentProfile.Name.ToLower() != type.DefaultListProfile.ToLower() && type.DefaultListProfile.Length > 0 && _filterTabs == null)
                                {
                                    _currentMenuItem = _session.Invoices.CurrentTreeItem.Id;
                                    selectTab(type.DefaultListProfile);
                                    return;
                                }
                                _currentMenuItem = _session.Invoices.CurrentTreeItem.Id;
                            }
                            else if (_currentProfile.Name != type.DefaultListProfile && type.DefaultListProfile.Length > 0)
                            {
                                selectTab(type.DefaultListProfile);
                                return;
                            }
                        }
                        else
                        {
                            _currentMenuItem = Guid.Empty;
                        }
                
                        // The column count is zero when no tab had built columns yet.
                        if (_currentItem != Guid.Empty)
                        {
                            // Rebuild grid if columns are empty (due to tab control not in use prior to this point)
                            if (gridView1.Columns.Count == 0)
                                SetupList();

                            updateGrid();
                            LoadData();
                        }
                        else
                        {
                            updateGrid();
                            gridControl1.DataSource = null;
                        }
                    }
                }
                else
                {
                    // Setting the same empty value again still reapplies the rights-dependent grid
                    // options.
                    if (_session != null)
                        if (_currentItem == Guid.Empty) updateGrid();
                }
            }
        }

        public string ProfileName { get; set; }

        /// <summary>
        /// Rebuilds the columns when the value differs from _currentMenuItem, which only the Item
        /// setter updates.
        /// </summary>
        public Guid TreeMenuItem
        {
            set
            {
                if (value != _currentMenuItem)
                {
                    SetupList();
                }
            }
        }

        // Make sure IDs aren't editted
        private void gridView1_ShowingEditor(object sender, CancelEventArgs e)
        {
            try
            {
                if (_keepEditorClosed) { _keepEditorClosed = false; e.Cancel = true; return; }

                GridView view = (GridView)sender;
                GridColumn col = view.FocusedColumn;

                // Check ownername
                if (view.FocusedRowHandle != GridControl.NewItemRowHandle && view.FocusedColumn.FieldName != "AttachFile")
                {
                    string ownerName = "";
                    if (view.GetRowCellValue(view.FocusedRowHandle, view.Columns["ownername"]) != null) ownerName = view.GetRowCellValue(view.FocusedRowHandle, view.Columns["ownername"]).ToString();
                    
                    if (!canEdit(ownerName))
                    {
                        e.Cancel = true;
                        return;
                    }
                }
                
                if (view.FocusedRowHandle == GridControl.NewItemRowHandle && (view.FocusedColumn.FieldName == "AttachFile" || view.FocusedColumn.FieldName == "DeleteRow"))
                {
                    e.Cancel = true; 
                    return;
                }

                // Do bound edits only
                if (col.UnboundType != DevExpress.Data.UnboundColumnType.Bound) return;

                Syveza.BFOnline.Library.DTO.CustomList.Column ccol = getListColumn(col.FieldName);
                if (ccol.IsListField && ccol.ListMustReloadOnEdit)
                {
                    // Build parameter fields array
                    List<FieldData> params_fields = new List<FieldData>();

                    DataRowView view2 = (DataRowView)view.GetRow(view.FocusedRowHandle);
                    if (view2 != null)
                    {
                        DataRow row = view2.Row;

                        foreach (DataColumn col1 in row.Table.Columns)
                        {
                            FieldData flData = new FieldData(col1.ColumnName, row[col1]);
                            params_fields.Add(flData);
                        }
                    }
                    else
                    {
                        FieldData flData = new FieldData(ccol.ColumnName, "");
                        params_fields.Add(flData);
                        flData = new FieldData("itemid", _currentItem);
                        params_fields.Add(flData);
                        flData = new FieldData("ownername", _session.Users.CurrentUser.UserLogin);
                        params_fields.Add(flData);
                    }

                    ComboListQueryInfo info = new ComboListQueryInfo();
                    info.DocumentId = _currentItem;
                    info.fields = params_fields;
                    DataSet customData = _session.ApiClient.GetCustomComboData(ccol.ColumnName, _currentProfile.Name, _currentMenuItem, info);
                    if (customData != null && customData.Tables.Count > 0)
                    {
                        RepositoryItemCustomGridLookUpEdit rep = col.ColumnEdit as RepositoryItemCustomGridLookUpEdit;
                        rep.DataSource = customData.Tables[0];
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// A normal popup close moves focus to the next writable bound column, so a choice from the
        /// list advances like Enter.
        /// </summary>
        private void RepositoryItemGridLookUpEdit_Closed(object sender, ClosedEventArgs e)
        {
            // Set next column as focused
            if (e.CloseMode == PopupCloseMode.Normal)
            {
                setNextColumn();
            }
        }

        /// <summary>
        /// Reads the column only; no value is supplied for the unbound columns, so their cells stay
        /// empty.
        /// </summary>
        private void gridView1_CustomUnboundColumnData(object sender, DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs e)
        {
            GridColumn curCol = e.Column;
        }

        /// <summary>
        /// A cached true always asks the API for the file id. Otherwise the API is asked and
        /// presence is cached only when no entry exists yet, so a cached false is not changed here.
        /// That is why the attach handler sets the entry to true itself.
        /// </summary>
        private Guid GetLineFile(Guid itemId, Guid lineId)
        {
            // Check cache first
            if (_hasAttachmentCache.ContainsKey(lineId) && _hasAttachmentCache[lineId])
                return SharedSession.Session.ApiClient.GetDocumentLineFile(itemId, lineId);

            // Get new file result 
            var result = SharedSession.Session.ApiClient.GetDocumentLineFile(itemId, lineId);

            // Store in cache for next time this row is drawn
            if (!_hasAttachmentCache.ContainsKey(lineId))
            {
                if (result != Guid.Empty)
                    _hasAttachmentCache.Add(lineId, true);
                else
                    _hasAttachmentCache.Add(lineId, false);
            }

            return result;
        }
        /// <summary>
        /// Used for each attachment cell drawn; after the first API call for a line, the cached
        /// answer is used.
        /// </summary>
        private bool HasLineFile(Guid itemId, Guid lineId)
        {
            if (_hasAttachmentCache.ContainsKey(lineId))
                return _hasAttachmentCache[lineId];

            bool hasAttachments = SharedSession.Session.ApiClient.GetDocumentHasLineFile(itemId, lineId);
            _hasAttachmentCache.Add(lineId, hasAttachments);
            return hasAttachments;
        }
        /// <summary>
        /// Each call sets AllowEdit for the whole column from canEdit. On saved rows, the delete
        /// cell gets the button only when the line's owner may be deleted by this user. The
        /// attachment cell gets the active button and allows editing when a file exists, so
        /// read-only users can still open it, and the inactive button otherwise.
        /// </summary>
        private void gridView1_CustomRowCellEdit(object sender, DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs e)
        {
            if (canEdit())
            {
                e.Column.OptionsColumn.AllowEdit = true;
            }
            else
            {
                e.Column.OptionsColumn.AllowEdit = false;
            }

            if (e.RowHandle != GridControl.NewItemRowHandle &&
                e.RowHandle != GridControl.InvalidRowHandle)
            {
                // DELETE BUTTON
                if (e.Column.FieldName == "DeleteRow")
                {
                    string ownerName = "";
                    if (gridView1.GetRowCellValue(e.RowHandle, gridView1.Columns["ownername"]) != null) ownerName = gridView1.GetRowCellValue(e.RowHandle, gridView1.Columns["ownername"]).ToString();
                    if (canDelete(ownerName))
                        e.RepositoryItem = _delBtn;
                }
                // ATTACH BUTTON
                else if (e.Column.FieldName == "AttachFile")
                {
                    Guid lid = new Guid(gridView1.GetRowCellValue(e.RowHandle, gridView1.Columns["id"]).ToString());
                    Debug.Print("Getting file for line: " + lid.ToString());

                    bool hasAttachments = HasLineFile(_currentItem, lid);
                    if (hasAttachments)
                    {
                        e.RepositoryItem = _attachBtnActive;
                        e.Column.OptionsColumn.AllowEdit = true;
                    }
                    else
                        e.RepositoryItem = _attachBtnInActive;
                }
            }
        }

        /// <summary>
        /// Keeps the button columns white regardless of the row's focus or selection colors.
        /// </summary>
        private void gridView1_RowCellStyle(object sender, RowCellStyleEventArgs e)
        {
            if (e.Column.FieldName == "AttachFile" || e.Column.FieldName == "DeleteRow")
            {
                e.Appearance.BackColor = System.Drawing.Color.White;
            }
        }

        private void gridView1_SelectionChanged(object sender, DevExpress.Data.SelectionChangedEventArgs e)
        {
            Debug.WriteLine("Selectede row: " + e.ControllerRow.ToString());
        }

        /// <summary>
        /// Delete outside an editor first unselects rows the user may not delete, then asks once
        /// for the remaining count and deletes them, each through RowDeleting. Example: three rows
        /// selected, one owned by another user without Execute, so two are offered. Alt+F8 copies
        /// the whole row above and Shift+F8 only the focused cell.
        /// </summary>
        private void gridControl1_ProcessGridKey(object sender, KeyEventArgs e)
        {
            Debug.Print(e.KeyData.ToString());

            if (e.KeyData == Keys.Right || e.KeyData == Keys.Left)
                _arrowPressed = true;

            GridControl gridControl = sender as GridControl;
            GridView view = gridControl.FocusedView as GridView;
            if (e.KeyData == Keys.Delete && !view.IsEditing)
            {
                int focusedRow = view.FocusedRowHandle;
                int[] selectedRows = view.GetSelectedRows();
                for (int i = 0, total = view.SelectedRowsCount; i < total; i++)
                {
                    string ownerName = view.GetRowCellValue(selectedRows[i], "ownername").ToString();
                    if (!canDelete(ownerName))
                    {
                        view.UnselectRow(selectedRows[i]);
                    }
                }

                if (view.SelectedRowsCount > 0)
                {
                    if (MessageBox.Show("Skal " + view.SelectedRowsCount + " række(r) slettes ?", "Slet linjer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                    {
                        view.DeleteSelectedRows();
                    }
                }
            }
            if (e.KeyCode == Keys.F8 && e.Alt)
            {
                copyPrevRowValues();
            }
            if (e.KeyCode == Keys.F8 && e.Shift)
            {
                copyPrevRowValue();
            }
        }

        /// <summary>
        /// Moves to the first column to the right in visible order that is bound and not read-only.
        /// On the last visible column nothing changes.
        /// </summary>
        private void setNextColumn()
        {
            if (gridView1.FocusedColumn != gridView1.VisibleColumns.Last())
            {
                foreach (GridColumn col in gridView1.VisibleColumns)
                {
                    if (col.VisibleIndex > gridView1.FocusedColumn.VisibleIndex && !col.ReadOnly && col.UnboundType == DevExpress.Data.UnboundColumnType.Bound)
                    {
                        gridView1.FocusedColumn = col;
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Clamps to the last row when the handle is beyond the row count, for example a handle of
        /// 7 with 5 rows focuses row 4. Nothing happens on an empty grid.
        /// </summary>
        private void setFocusedRow(int rowHandle)
        {
            if (gridView1.RowCount == 0) return;

            if (gridView1.RowCount < rowHandle)
            {
                gridView1.FocusedRowHandle = gridView1.RowCount - 1;
            }
            else gridView1.FocusedRowHandle = rowHandle;
        }

        /// <summary>
        /// Cycles through the tabs and wraps from the last back to the first, for example from
        /// index 2 of 3 tabs to 0. The page change then loads that profile through
        /// SelectedPageChanged.
        /// </summary>
        public void ChangeViewProfile()
        {
            if (customListTabs.TabPages.Count == 0) return;
            if (customListTabs.SelectedTabPageIndex == customListTabs.TabPages.Count - 1)
            {
                customListTabs.SelectedTabPageIndex = 0;
            }
            else
            {
                customListTabs.SelectedTabPageIndex = customListTabs.SelectedTabPageIndex + 1;
            }
        }

        private void simpleButton2_Click(object sender, EventArgs e)
        {
            ChangeViewProfile();
        }

        private void labelControl1_Click(object sender, EventArgs e)
        {
        }

        private void gridView1_InvalidRowException(object sender, DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventArgs e)
        {
            // Suppresses the grid's own message for invalid rows; the column errors set in
            // ValidateRow show the problems instead and the row stays in edit.
            e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction;
        }

        private void gridView1_KeyPress(object sender, KeyPressEventArgs e)
        {

        }

        /// <summary>
        /// Arrow keys that land on the unbound delete or attachment column, except when it is the
        /// last visible column, send focus back to the first bound column. The flag is cleared on
        /// every focus change so only the key just pressed counts.
        /// </summary>
        private void gridView1_FocusedColumnChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs e)
        {
            if (gridView1.FocusedColumn == null) return;

            if (gridView1.FocusedColumn.UnboundType != DevExpress.Data.UnboundColumnType.Bound && gridView1.VisibleColumns.Last() != gridView1.FocusedColumn)
            {
                if (_arrowPressed) setFocusedRowToFirstBoundEdit();
            }

            _arrowPressed = false;
        }

        private void gridView1_RowDeleted(object sender, DevExpress.Data.RowDeletedEventArgs e)
        {
        }

        /// <summary>
        /// Loads the page's profile and, with a document loaded, rebuilds columns and reloads
        /// lines. Only one grid exists, so it is moved onto the selected page.
        /// </summary>
        private void selectTabPage(DevExpress.XtraTab.XtraTabPage page)
        {
            if (page != null && page.Tag != null)
            {
                Initialize(_session, page.Tag.ToString());
                if (_currentItem != Guid.Empty)
                {
                    SetupList();
                    LoadData();
                }

                gridControl1.Parent = page;
            }
        }

        private void customListTabs_SelectedPageChanged(object sender, DevExpress.XtraTab.TabPageChangedEventArgs e)
        {
            selectTabPage(e.Page);
        }

        private void customListTabs_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Needs a non-blank "kreditorno" value on the current invoice row. The current row is
        /// committed first so the template form works with saved lines.
        /// </summary>
        private void btnCreateTemplate_Click(object sender, EventArgs e)
        {
            string iVendorNo = SharedSession.Session.Invoices.CurrentRow["kreditorno"].ToString();
            if (iVendorNo.Trim().Length > 0)
            {
                gridView1.UpdateCurrentRow(); // Bogføringsskabelon med det samme

                SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms.frmCustomlistTemplate newCustomListTemplate = new SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms.frmCustomlistTemplate();
                newCustomListTemplate.Initialize();
                newCustomListTemplate.ShowDialog(this);
            }
            else
            {
                MessageBox.Show(SharedSession.Session.Translate.GetText("ACCOUNTING_TEMPLATE_NO_CREDITOR"), SharedSession.Session.Translate.GetText("ERROR"), MessageBoxButtons.OK);
            }
        }

        /// <summary>
        /// The template view is given the profile, menu item, session, vendor number and column
        /// definitions. Initialize returning false means no template is available. After a
        /// confirmed choice, with a prompt when lines already exist, the API applies it and
        /// _currentItem is reset so that setting Item to the same id takes the reload path.
        /// </summary>
        private void btnChooseTemplate_Click(object sender, EventArgs e)
        {
            bool doApply = true;

            SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms.frmCustomListTemplatesView selectCustomListTemplate = new SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms.frmCustomListTemplatesView();
            selectCustomListTemplate.Profile = _currentProfile;
            selectCustomListTemplate.MenuItem = _currentMenuItem;
            selectCustomListTemplate.CurSession = _session;
            selectCustomListTemplate.VendorNo = SharedSession.Session.Invoices.CurrentRow["kreditorno"].ToString();
            selectCustomListTemplate.Columns = _columnList;
            if (!selectCustomListTemplate.Initialize())
            {
                MessageBox.Show(_session.Translate.GetText("CREDITOR_NO_ACCOUNTING_TEMPLATE"), _session.Translate.GetText("CUSTOMLIST_TEMPLATE_CHOOSE"), MessageBoxButtons.OK);
            }
            else
            {
                if (selectCustomListTemplate.ShowDialog(this) == System.Windows.Forms.DialogResult.OK)
                {
                    Guid cTemplateId = selectCustomListTemplate.TemplateId;
                    if (cTemplateId != Guid.Empty)
                    {
                        if (gridView1.DataRowCount > 0)
                        {
                            if (MessageBox.Show(_session.Translate.GetText("CUSTOMLIST_TEMPLATE_EXISTING_LINES"), _session.Translate.GetText("CUSTOMLIST_TEMPLATE_APPLY_CAPTION"), MessageBoxButtons.YesNo) == System.Windows.Forms.DialogResult.No) doApply = false;
                        }
                    }
                    if (doApply)
                    {
                        string iError = _session.ApiClient.CustomList_Template_Apply(cTemplateId, Item);
                        Guid id = _currentItem;
                        _currentItem = Guid.Empty;
                        Item = id;
                    }
                }
            }
        }

        /// <summary>
        /// Column header menus keep only the hide and customize entries. Hiding is also removed for
        /// mandatory columns and for columns without a caption, such as the delete and attachment
        /// columns.
        /// </summary>
        private void gridView1_PopupMenuShowing(object sender, PopupMenuShowingEventArgs e)
        {
            if (e.MenuType == GridMenuType.Column)
            {
                DXMenuItem itemHideColumn = e.Menu.Find(GridStringId.MenuColumnHideColumn);
                DXMenuItem itemColumnCustomization = e.Menu.Find(GridStringId.MenuColumnColumnCustomization);
                var gridCol = getListColumn(e.HitInfo.Column.FieldName);
                foreach (DXMenuItem m in ((DXSubMenuItem)e.Menu).Items)
                {
                    if (m != itemHideColumn && m != itemColumnCustomization)
                    {
                        m.Visible = false;
                    }
                    if (gridCol != null && gridCol.Mandatory && m == itemHideColumn) m.Visible = false;
                    if (string.IsNullOrEmpty(e.HitInfo.Column.Caption) && m == itemHideColumn) m.Visible = false;
                }
            }
        }

        /// <summary>
        /// Sets the form's title from the translation each time the form is shown.
        /// </summary>
        private void gridView1_ShowCustomizationForm(object sender, EventArgs e)
        {
            var form = gridView1.CustomizationForm;
            form.Text = SharedSession.Session.Translate.GetText("ACCOUNTING_CUSTOMIZATION_FORM");
        }

        /// <summary>
        /// Closes the form if it is open; errors while closing are ignored.
        /// </summary>
        public void HideCustomizationForm()
        {
            try
            {
                if (gridView1.CustomizationForm != null) gridView1.CustomizationForm.Close();
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// Hides both header panels and the first layout row, so the tabs take the freed height.
        /// </summary>
        public void DisableTopLine()
        {
            stackPanel1.Visible = false;
            stackPanel2.Visible = false;
            tablePanel1.Rows[0].Visible = false;
        }

        public int GetRowCount()
        {
            return gridView1.RowCount;
        }
    }
}
