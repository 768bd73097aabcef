/*
 * Shows contracts in an Infragistics grid, with toolbar actions to clear filters, request a new
 * contract and export to Excel. After construction the host must call Initialize(session). It
 * stores the session, subscribes to language and cache events on the shared session, loads rows
 * from the query of a fixed tree menu item, and applies translated captions, which in turn lay out
 * the columns. Captions, order, alignment and format come from the "VENDORARCHIEVE" field list.
 * Width and visibility come from per-user settings that dg_AfterColPosChanged writes back as the
 * user resizes or hides columns. User actions reach the host through the ShowContractItem and
 * Create events.
 */
using System;
using System.Windows.Forms;

using Infragistics.Win.UltraWinGrid;
using System.Data;

using static Syveza.SharedSession;

using Syveza.Entities;

namespace ContractArchive
{
    /// <summary>
    /// Carries the value of the "id" column of a double-clicked row to subscribers of
    /// ShowContractItem.
    /// </summary>
    public delegate void ShowContractItemEventHandler(Guid id);

    public partial class ContractList : UserControl
    {
        /// <summary>
        /// Raised with this control as sender when the NewContract tool is clicked; with no
        /// subscriber the click has no effect.
        /// </summary>
        public event EventHandler Create = null;
        public event ShowContractItemEventHandler ShowContractItem = null;
        /// <summary>
        /// Set only by Initialize. setupCaptions, getColHidden, getColSize, dg_AfterColPosChanged
        /// and Translate use it without a null check, so they depend on Initialize having run
        /// first.
        /// </summary>
        Syveza.Session _session = null;

        /// <summary>
        /// Holds the result of the last LoadRows query; only its first table is bound to the grid,
        /// through bs.
        /// </summary>
        DataSet _ds = null;

        /// <summary>
        /// Builds the designer layout only; rows, captions and column setup appear once Initialize
        /// is called.
        /// </summary>
        public ContractList()
        {
            InitializeComponent();
        }

        #region Translator methods and events

        /// <summary>
        /// Rebuilds every translated caption and reruns SetupColumns, so saved widths and
        /// visibility are also reapplied on each language change.
        /// </summary>
        void Translate_onLanguageChanged()
        {
            setupCaptions();
        }
        private void ExportGridToExcel()
        {
            
           
                SaveFileDialog SaveFileDialog = new SaveFileDialog();
                SaveFileDialog.Filter = "Excel|*.xlsx";
                SaveFileDialog.Title = Syveza.SharedSession.Session.Translate.GetText("EXCEL_SAVE");
                SaveFileDialog.ShowDialog();

                // The result of ShowDialog is not checked; a cancelled dialog shows up as a
                // still-empty FileName, because the dialog is created fresh on each call.
                if (SaveFileDialog.FileName != "")
                {
                    string filename = SaveFileDialog.FileName;
                    // Writes dg in the Excel 2007 workbook format, matching the .xlsx filter
                    // offered in the dialog.
                    gdExporter.Export(dg, filename, Infragistics.Documents.Excel.WorkbookFormat.Excel2007);
                    // Starts the saved file as a process so it opens right after the export.
                    System.Diagnostics.Process.Start(filename);
                }

                

        }

        /// <summary>
        /// Texts are fetched from the translator on every call, so calling this again after a
        /// language change picks up the new language.
        /// </summary>
        private void setupCaptions()
        {
            //Captions in toolbars
            ultraToolbarsManager1.Tools["SaveColSetup"].SharedProps.Caption = _session.Translate.GetText("GRID_SAVE_COLSETUP");
            // These tool keys match the tools added to ultraToolbarsManager1 in
            // InitializeComponent and the keys tested in the ToolClick switch.
            ultraToolbarsManager1.Tools["SaveToExcel"].SharedProps.Caption = _session.Translate.GetText("EXCEL_SAVE");

            //Captions in Ultra Grid
            if (dg.DisplayLayout != null)
            {
                dg.DisplayLayout.GroupByBox.Prompt = _session.Translate.GetText("GRID_GroupByPromt");
            }
            // These two captions read the shared session instead of _session, so both sessions
            // must be available when this runs.
            ultraToolbarsManager1.Tools["NewContract"].SharedProps.Caption = Syveza.SharedSession.Session.Translate.GetText("CONTRACT_New");
            ultraToolbarsManager1.Tools["DeleteFilter"].SharedProps.Caption = Syveza.SharedSession.Session.Translate.GetText("CONTRACT_DeleteFilter");

            //For RowFilterDropDown
            Infragistics.Shared.ResourceCustomizer resource = Infragistics.Win.UltraWinGrid.Resources.Customizer;

            // The customizer is reached through a static property, so these strings apply to every
            // grid using that resource set, not only dg.
            resource.SetCustomizedString("RowFilterDropDownAllItem", _session.Translate.GetText("GRID_RowFilterDropDownAllItem"));
            resource.SetCustomizedString("RowFilterDropDownCustomItem", _session.Translate.GetText("GRID_RowFilterDropDownCustomItem"));
            resource.SetCustomizedString("RowFilterDropDownBlanksItem", _session.Translate.GetText("GRID_RowFilterDropDownBlanksItem"));
            resource.SetCustomizedString("RowFilterDropDownNonBlanksItem", _session.Translate.GetText("GRID_RowFilterDropDownNonBlanksItem"));
            resource.SetCustomizedString("RowFilterDropDownEquals", _session.Translate.GetText("GRID_RowFilterDropDownEquals"));
            resource.SetCustomizedString("RowFilterDropDownErrorsItem", _session.Translate.GetText("GRID_RowFilterDropDownErrorsItem"));
            resource.SetCustomizedString("RowFilterDropDownGreaterThan", _session.Translate.GetText("GRID_RowFilterDropDownGreaterThan"));
            resource.SetCustomizedString("RowFilterDropDownGreaterThanOrEqualTo", _session.Translate.GetText("GRID_RowFilterDropDownGreaterThanOrEqualTo"));

            resource.SetCustomizedString("RowFilterLogicalOperator_And", _session.Translate.GetText("GRID_RowFilterLogicalOperator_And"));
            resource.SetCustomizedString("RowFilterLogicalOperator_Or", _session.Translate.GetText("GRID_RowFilterLogicalOperator_Or"));

            resource.SetCustomizedString("RowFilterDropDownLessThan", _session.Translate.GetText("GRID_RowFilterDropDownLessThan"));
            resource.SetCustomizedString("RowFilterDropDownLessThanOrEqualTo", _session.Translate.GetText("GRID_RowFilterDropDownLessThanOrEqualTo"));
            resource.SetCustomizedString("RowFilterDropDownLike", _session.Translate.GetText("GRID_RowFilterDropDownLike"));
            resource.SetCustomizedString("RowFilterDropDownMatch", _session.Translate.GetText("GRID_RowFilterDropDownMatch"));
            resource.SetCustomizedString("RowFilterDropDownNonBlanksItem", _session.Translate.GetText("GRID_RowFilterDropDownNonBlanksItem"));
            resource.SetCustomizedString("RowFilterDropDownNonErrorsItem", _session.Translate.GetText("GRID_RowFilterDropDownNonErrorsItem"));
            resource.SetCustomizedString("RowFilterDropDownNotEquals", _session.Translate.GetText("GRID_RowFilterDropDownNotEquals"));

            // Column chooser dialog

            resource.SetCustomizedString("ColumnChooserDialogCaption", _session.Translate.GetText("GRID_ColumnChooserDialogCaption"));
            resource.SetCustomizedString("ColumnChooserButtonToolTip", _session.Translate.GetText("GRID_ColumnChooserButtonToolTip"));

            // Filter dialog
            resource.SetCustomizedString("FilterDialogTitle", _session.Translate.GetText("GRID_FilterDialogTitle"));
            resource.SetCustomizedString("FilterDialogOkButtonText", _session.Translate.GetText("GRID_FilterDialogOkButtonText"));
            resource.SetCustomizedString("FilterDialogOkButtonNoFiltersText", _session.Translate.GetText("GRID_FilterDialogOkButtonNoFiltersText"));
            // Accessibility tool tip for the "x" (delete) buttons that the user can use for removing individual conditions
            resource.SetCustomizedString("FilterDialogDeleteButton_AccessibleDescription", _session.Translate.GetText("GRID_FilterDialogDeleteButton_AccessibleDesc"));
            resource.SetCustomizedString("FilterDialogConditionDeleteButtonText", _session.Translate.GetText("GRID_FilterDialogConditionDeleteButtonText"));
            resource.SetCustomizedString("FilterDialogConditionAddButtonText", _session.Translate.GetText("GRID_FilterDialogConditionAddButtonText"));
            resource.SetCustomizedString("FilterDialogCancelButtonText", _session.Translate.GetText("GRID_FilterDialogCancelButtonText"));
            resource.SetCustomizedString("FilterDialogApplyLabelText", _session.Translate.GetText("GRID_FilterDialogApplyLabelText"));
            resource.SetCustomizedString("FilterDialogAnyComboItem", _session.Translate.GetText("GRID_FilterDialogAnyComboItem"));
            resource.SetCustomizedString("FilterDialogAllComboItem", _session.Translate.GetText("GRID_FilterDialogAllComboItem"));

            resource.SetCustomizedString("FilterClearButtonToolTip_RowSelector", _session.Translate.GetText("GRID_FilterClearButtonToolTip_RowSelector"));
            resource.SetCustomizedString("FilterClearButtonToolTip_FilterCell", _session.Translate.GetText("GRID_FilterClearButtonToolTip_FilterCell"));

            // ** Operator display names ***
            resource.SetCustomizedString("RowFilterDropDown_Operator_Contains", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_Contains"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_DoesNotContain", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_DoesNotContain"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_DoesNotEndWith", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_DoesNotEndWith"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_DoesNotMatch", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_DoesNotMatch"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_DoesNotStartWith", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_DoesNotStartWith"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_EndsWith", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_EndsWith"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_Like", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_Like"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_Match", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_Match"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_NotLike", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_NotLike"));
            resource.SetCustomizedString("RowFilterDropDown_Operator_StartsWith", _session.Translate.GetText("GRID_RowFilterDropDown_Operator_StartsWith"));

            // Runs last so that column captions and the saved settings are reapplied every time
            // the captions are.
            SetupColumns();
        }
        #endregion

        /// <summary>
        /// Order matters. _session must be set before LoadRows and setupCaptions, because both
        /// paths read it. LoadRows binds the data before setupCaptions calls SetupColumns, so
        /// SetupColumns finds a DataSource and does not return early.
        /// </summary>
        public void Initialize(Syveza.Session session)
        {
            ///
            /// Устанавливаем подписку на событие очистки кеша
            ///
            Session.Invoices.onClearAllCache += new Syveza.Invoices.onClearAllCacheEventHandler(Invoices_onClearAllCache);
            // This subscription keeps captions in step with the translator until
            // Invoices_onClearAllCache removes it.
            Session.Translate.onLanguageChanged += new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);

            _session = session;
            LoadRows();

            setupCaptions();
        }

        /// <summary>
        /// Unsubscribes both handlers when the invoice cache is cleared, so the control stops
        /// following language changes from then on. Removing with newly built delegates works
        /// because delegates compare equal by target and method.
        /// </summary>
        private void Invoices_onClearAllCache()
        {
            Syveza.SharedSession.Session.Invoices.onClearAllCache -= new Syveza.Invoices.onClearAllCacheEventHandler(Invoices_onClearAllCache);
            Syveza.SharedSession.Session.Translate.onLanguageChanged -= new Syveza.Translate.onLanguageChangedEventHandler(Translate_onLanguageChanged);
        }

        /// <summary>
        /// Raises ShowContractItem only when someone has subscribed; otherwise the id is dropped.
        /// </summary>
        public void OnShowContractItem(Guid id)
        {
            if (ShowContractItem != null) ShowContractItem(id);
        }

        private void LoadRows()
        {
            
            // The rows shown come from the Query of the tree menu item with this fixed id.
            Guid id = new Guid("12d367e6-dd0c-4b03-b01e-fc4d4cec17f0");
            TreeMenuItem item = Syveza.SharedSession.Session.TreeMenuItems.Item(id);
            _ds = Syveza.SharedSession.Session.Invoices.GetListByQuery(item.Query);

            // Clearing dg.DataSource first means the next assignment is a real change of
            // DataSource, so the grid rebinds to bs even though bs is the same object on every
            // load.
            dg.DataSource = null;
            bs.DataSource = _ds.Tables[0];
            dg.DataSource = bs;
            
        }

        /// <summary>
        /// Lays out columns in two passes: first hide everything, then reveal and configure the
        /// fields listed for display.
        /// </summary>
        private void SetupColumns()
        {
            if (dg.DisplayLayout != null)
            {
               // Row selector header is displayed
                dg.DisplayLayout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize;
                // Display row selectors
                dg.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True;
                // Row selectors and the column chooser button are set even when nothing is bound;
                // only the column passes need data.
                if (dg.DataSource == null) return;

                // Hides every column whose key does not start with "_" and takes it out of the
                // column chooser; keys starting with "_" are left as they are. The second pass
                // reveals only fields with ShowInList, so a bound column missing from the field
                // list stays hidden.
                foreach (UltraGridColumn col in dg.DisplayLayout.Bands[0].Columns)
                {
                    if (!col.Key.StartsWith("_"))
                    {
                        col.Hidden = true;
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.Yes;
                    }
                }

                System.Collections.Generic.List<InvoiceField> fields = Syveza.SharedSession.Session.Invoices.GetInvoiceEditFields("VENDORARCHIEVE");
                
                dg.SuspendLayout();
                foreach (InvoiceField field in fields)
                {
                    if (field.ShowInList)
                    {
                        // col and the repeated indexer lookups below all resolve to the same
                        // column object, through the key field.ColumnName.
                        UltraGridColumn col = dg.DisplayLayout.Bands[0].Columns[field.ColumnName];

                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Header.Caption = field.Label;
                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Tag = field;
                        // Position is taken from SortOrder on every run, and moving a column is
                        // not saved, so a moved column returns to its SortOrder place on the next
                        // SetupColumns.
                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Header.VisiblePosition = field.SortOrder;
                        // getColHidden already returns a Hidden value, so it is assigned here
                        // without negation.
                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Hidden = getColHidden(col);
                        // Width is the saved CONTRACTLIST_COLWIDTH_ value when present and
                        // parseable, otherwise the column's current width.
                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Width = getColSize(col);

                        dg.DisplayLayout.Bands[0].Columns[field.ColumnName].ExcludeFromColumnChooser = ExcludeFromColumnChooser.No;
                        // A TextAlign outside Center, Left and Right leaves the column's existing
                        // alignment untouched.
                        switch (field.TextAlign)
                        {
                            case HorizontalAlignment.Center:
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center;
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center;
                                break;
                            case HorizontalAlignment.Left:
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left;
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left;
                                break;
                            case HorizontalAlignment.Right:
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right;
                                dg.DisplayLayout.Bands[0].Columns[field.ColumnName].CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right;
                                break;
                            default:
                                break;
                        }
                        // "N" is the standard .NET number format with group separators and
                        // culture-default decimals; 1234.5 shows as 1,234.50 under en-US.
                        if (field.ColumnType == Syveza.Enumerations.enumColumnType.NUMERIC)
                            dg.DisplayLayout.Bands[0].Columns[field.ColumnName].Format = "N";
                        }

                }
                dg.ResumeLayout();
            }

        }
      

        private void ultraGrid1_InitializeGroupByRow(object sender, InitializeGroupByRowEventArgs e)
        {
            // Expands all rows recursively each time a group-by row is initialized, so grouping by
            // a column shows every group open.
            dg.Rows.ExpandAll(true);
        }

        private void ClearAllFilters()
        {
            // Clears filters on every band, not just band 0.
            foreach (Infragistics.Win.UltraWinGrid.UltraGridBand band in dg.DisplayLayout.Bands)
                band.ColumnFilters.ClearAllFilters();
        }


        private void ultraButton1_Click(object sender, EventArgs e)
        {
            ClearAllFilters();
        }

        private void dg_InitializeLayout(object sender, InitializeLayoutEventArgs e)
        {
        }

        /// <summary>
        /// The grid is bound through a BindingSource over a DataTable, so each data row's ListObject
        /// is a DataRowView; a group-by row has none and is ignored. The table must have an "id" column.
        /// </summary>
        private void dg_DoubleClickRow(object sender, DoubleClickRowEventArgs e)
        {

            System.Data.DataRowView drv = e.Row.ListObject as System.Data.DataRowView;
            if (drv == null) return;
            OnShowContractItem(drv["id"].AsGuid());
            
        }

        private void ultraToolbarsManager1_ToolClick(object sender, Infragistics.Win.UltraWinToolbars.ToolClickEventArgs e)
        {
            // Keys come from the tools built in InitializeComponent; any other key, such as the
            // ContextMenu popup itself, falls through with no action.
            switch (e.Tool.Key)
            {
                case "DeleteFilter":
                    ClearAllFilters();
                    break;
                case "NewContract":
                    // Create receives this control as sender and a new, empty EventArgs.
                    if (Create != null)
                        Create(this, new EventArgs());
                    break;
                case "SaveColSetup":
                    break;
                case "SaveToExcel":
                    ExportGridToExcel();
                    break;

                    
            }
        }

        /// <summary>
        /// Reads CONTRACTLIST_COLVISIBLE_&lt;KEY&gt; with default "True" and returns its inverse as
        /// a Hidden value. With no setting, "True" gives false, so the column is shown; a stored
        /// "False" gives true, so it is hidden. An unparseable value such as "yes" throws
        /// FormatException and falls back to col.Hidden. The first pass of SetupColumns has already
        /// set that to true, so the column stays hidden.
        /// </summary>
        private bool getColHidden(UltraGridColumn col)
        {
            string colVisible = _session.UserSettings.GetSetting(
                string.Format("CONTRACTLIST_COLVISIBLE_{0}", col.Key.ToUpper())
                , "True").Value;

            try
            {
                return !Convert.ToBoolean(colVisible);
            }
            catch
            {
                return col.Hidden;
            }
        }
        /// <summary>
        /// Reads CONTRACTLIST_COLWIDTH_&lt;KEY&gt; with the column's current width as default. A
        /// stored "120" returns 120, and no setting returns col.Width. Values such as "12.5" or
        /// "abc" make Convert.ToInt32 throw and also fall back to col.Width.
        /// </summary>
        private int getColSize(UltraGridColumn col)
        {

            string colsize = _session.UserSettings.GetSetting(
                string.Format("CONTRACTLIST_COLWIDTH_{0}", col.Key.ToUpper())
                , col.Width.ToString()).Value;

            try
            {
                return Convert.ToInt32(colsize);
            }
            catch
            {
                return col.Width;
            }
        }
        /// <summary>
        /// These keys must match the ones read in getColHidden and getColSize. The key is the
        /// upper-cased column key, so "VendorNo" is stored as CONTRACTLIST_COLWIDTH_VENDORNO. Only
        /// the first header of the change is stored. The saved visibility value is the inverse of
        /// Hidden.
        /// </summary>
        private void dg_AfterColPosChanged(object sender, AfterColPosChangedEventArgs e)
        {
            // Only Sized and HiddenStateChanged are persisted; any other PosChanged value writes
            // nothing.
            if (PosChanged.Sized == e.PosChanged)
            {
                // Stores SizeResolved.Width, the width actually displayed, which getColSize later
                // reads back into the column's Width.
                _session.UserSettings.SetValue(
                      string.Format("CONTRACTLIST_COLWIDTH_{0}", e.ColumnHeaders[0].Column.Key.ToUpper())
                      , e.ColumnHeaders[0].SizeResolved.Width.ToString()
                      );
            }
            if (PosChanged.HiddenStateChanged == e.PosChanged)
            {
                _session.UserSettings.SetValue(
                    string.Format("CONTRACTLIST_COLVISIBLE_{0}", e.ColumnHeaders[0].Column.Key.ToUpper())
                    , (!e.ColumnHeaders[0].Column.Hidden).ToString()
                    );
            }
        }

        /// <summary>
        /// Finds the field whose ColumnName equals Column in the VENDORARCHIEVE list and returns
        /// the translator's column text, passing that field's profile, name and Label. A name with
        /// no matching field comes back unchanged, so "Foo" returns "Foo".
        /// </summary>
        private string Translate(string Column)
        {
            if (Column == null)
            {
                throw new System.ArgumentNullException("Column", "14519AA7128CFB4D8F7C19CCB4C39A43");
            }

            System.Collections.Generic.List<InvoiceField> fields = _session.Invoices.GetInvoiceEditFields("VENDORARCHIEVE");
            foreach (InvoiceField field in fields)
            {
                if (field.ColumnName == Column)
                {
                    return _session.Translate.GetColumnText(
                        field.ColumnTranslatorProfile,
                        field.ColumnName,
                        field.Label);
                }
            }
            return Column;
        }

        private void dg_AfterColRegionSize(object sender, ColScrollRegionEventArgs e)
        {
           
        }

        private void ultraToolbarsManager1_BeforeToolbarListDropdown(object Sender, Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs Argument)
        {
            try
            {
                // Cancelling this event stops the toolbar list from dropping down. Together with
                // LockToolbars set in the designer, this keeps the toolbar layout fixed for the
                // user.
                Argument.Cancel = true;

            }
            catch (Exception E)
            {
                // Failures are reported through the session with the handler's name as a message
                // prefix instead of being rethrown.
                _session.Exceptions.Report("ContractList.ultraToolbarsManager1_BeforeToolbarListDropdown: " + E.Message, E);
            }
        }
    }
}
