/*
 * Shows one vendor's custom-list templates for one profile in a grid grouped so each template
 * forms a group row, drawn with its name, a public or private icon and an optional uses-amount
 * label. Callers set the public properties and then call Initialize, which builds the columns,
 * fetches row data and template headers from the session's API client, and binds the rows. Row
 * handles are mapped back to templates through the itemid of a group's first data row, looked up
 * in the cached _templates list. Pressing Delete removes the focused template, and each focus
 * change raises TemplateSelectedEvent when subscribed.
 */
using Syveza.BFOnline.Library.DTO.CustomList;
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Skins;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.Utils.Drawing;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls
{
    public partial class ctrlTemplatesList : DevExpress.XtraEditors.XtraUserControl
    {
        /// <summary>
        /// Template headers cached by loadTemplates. Every lookup by id (name, icon, header,
        /// uses-amount value) scans this list, so it must be loaded before rows are bound or drawn.
        /// </summary>
        List<TemplateHeader> _templates = new List<TemplateHeader>();
        /// <summary>
        /// Skin painter created in Initialize from gridView1. The group-row draw handler uses it
        /// for the background and the expand button, so group rows depend on Initialize having run.
        /// </summary>
        GridElementsPainter _Painter;

        /// <summary>
        /// Raised from the focused-row handler with both row handles and the header found for the
        /// new focus, which is null when no cached header matches.
        /// </summary>
        public EventHandler<TemplateRowChanged> TemplateSelectedEvent;

        public ctrlTemplatesList()
        {
            InitializeComponent();

            // Unregister runs first so the Register call below starts from an unregistered state.
            // If any translation lookup throws, the exception is swallowed and Register is not
            // reached.
            MessageBoxManager.Unregister();

            try
            {
                MessageBoxManager.Yes = Syveza.SharedSession.Session.Translate.GetText("YES");
                MessageBoxManager.No = Syveza.SharedSession.Session.Translate.GetText("NO");
                MessageBoxManager.Cancel = Syveza.SharedSession.Session.Translate.GetText("CANCEL");
                MessageBoxManager.Register();
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Columns, Profile, VendorNo, MenuItem and CurSession are all read by Initialize and must
        /// be set before it. Profile supplies both the id for the API calls and the name prefix
        /// used by reorderColumns.
        /// </summary>
        public List<Column> Columns { get; set; }
        public Profile Profile { get; set; }
        public string VendorNo { get; set; }
        public Guid MenuItem { get; set; }
        public Syveza.Session CurSession { get; set; }

        /// <summary>
        /// Returns true only when at least one row ends up bound. With loadPrivates false, a row is
        /// kept only if its itemid matches a cached template marked public. If rows exist but none
        /// are public, it returns false without touching the data source. Example: of 3 rows, 2
        /// belong to a public template, so only those 2 are bound.
        /// </summary>
        public bool Initialize(bool loadPrivates = true)
        {
            _Painter = new GridSkinElementsPainter(gridView1);
            buildGrid(Columns);
            DataSet ds = CurSession.ApiClient.CustomList_Template_GetData_ByVendor(VendorNo, Profile.Id);
            // Headers are fetched before filtering, because the public check and the useamount
            // column both look rows up in _templates.
            loadTemplates();

            if (ds != null && ds.Tables.Count > 0)
            {
                DataTable dt = ds.Tables[0];
                DataTable dtResult = dt;
                if (!loadPrivates)
                {
                    if (dt.Rows.Count > 0)
                    {
                        var publicRows = dt.AsEnumerable().Where(data => _templates.Exists(temp => temp.Id == data.Field<Guid>("itemid") && temp.IsPublic == true));
                        // CopyToDataTable throws on an empty sequence, so the count is checked
                        // first and an empty result returns false.
                        if (publicRows.Count() > 0)
                            dtResult = publicRows.CopyToDataTable();
                        else
                        {
                            return false;
                        }
                    }
                }
                if (dtResult.Rows.Count > 0)
                {
                    // The extra useamount column is filled for each row from its template header.
                    // buildGrid groups by this field, so it must exist before binding.
                    dtResult.Columns.Add("useamount");
                    foreach (DataRow itm in dtResult.AsEnumerable())
                    {
                        Guid templateId = itm.Field<Guid>("itemid");
                        TemplateHeader data = _templates.Where(x => x.Id == templateId).FirstOrDefault();
                        itm["useamount"] = data.UseAmount;
                    }

                    // After binding, more than one group row means all groups start collapsed; a
                    // single group is expanded so its rows show at once.
                    gridControl1.DataSource = dtResult;
                    if (getGroupCount() > 1)
                        gridView1.CollapseAllGroups();
                    else
                        gridView1.ExpandAllGroups();
                    return true;
                }
                else
                    return false;
            }
            else return false;
        }

        /// <summary>
        /// Group rows carry negative handles, so the walk starts at -1 and counts downward until
        /// the view reports a handle invalid. Example: with group rows -1, -2 and -3, handle -4
        /// ends the loop and the count is 3.
        /// </summary>
        int getGroupCount()
        {
            int groupCount = 0;
            for (int rh = -1; gridView1.IsValidRowHandle(rh); rh--)
                if (gridView1.IsGroupRow(rh))
                    groupCount++;
            return groupCount;
        }

        /// <summary>
        /// Replaces the cache with the vendor's templates for the current profile.
        /// </summary>
        private void loadTemplates()
        {
            _templates = CurSession.ApiClient.CustomList_Template_GetByVendor(VendorNo, Profile.Id);
        }

        /// <summary>
        /// Creates grid column accordingly to the columns list.
        /// </summary>
        /// <param name="columns"></param>
        private void buildGrid(List<Column> columns)
        {
            // The column set is rebuilt from scratch on each call. The rest of the setup runs
            // between BeginUpdate and EndUpdate so the view refreshes once.
            gridView1.Columns.Clear();
            gridView1.BeginUpdate();

            gridControl1.LookAndFeel.SetSkinStyle("The Asphalt World");

            // Grouping columns
            GridColumn useamountcol = gridView1.Columns.AddVisible("useamount", "useamount");
            // The three grouping columns are hidden, and each gets sort index 0 and group index 0.
            // The group-row painter reads the name from templatename and the label flag from
            // useamount.
            useamountcol.Visible = false;
            useamountcol.SortIndex = 0;
            useamountcol.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending;
            useamountcol.GroupIndex = 0;

            GridColumn templatecol = gridView1.Columns.AddVisible("templatename", "templatename");
            templatecol.Visible = false;
            templatecol.SortIndex = 0;
            templatecol.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending;
            templatecol.GroupIndex = 0;

            GridColumn groupcol = gridView1.Columns.AddVisible("groupname", "groupname");
            groupcol.Visible = false;
            groupcol.SortIndex = 0;
            groupcol.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending;
            groupcol.GroupIndex = 0;


            foreach (var col in columns)
            {
                // Field names are lower-cased so they match the lower-cased lookups in
                // reorderColumns.
                GridColumn column = gridView1.Columns.AddVisible(col.ColumnName.ToLower(), col.Caption);
                if (!col.Visible)
                    column.Visible = false;

                // "read only"
                if (col.ReadOnly == true)
                {
                    column.OptionsColumn.ReadOnly = true;
                    column.OptionsColumn.TabStop = false;
                    column.OptionsColumn.AllowFocus = false;
                }
                //Number
                if (col.ColumnType == 1)
                {
                    // Type code 1 gets a two-decimal numeric format, so under an en-US culture
                    // 1234.5 shows as 1,234.50.
                    column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric;
                    column.DisplayFormat.FormatString = "N2";
                }
                // DateTime
                if (col.ColumnType == 4)
                {
                    // Type code 4 gets a date editor with time editing off in its calendar and an
                    // advancing-caret date mask.
                    RepositoryItemDateEdit editor = new RepositoryItemDateEdit();
                    editor.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.False;
                    editor.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret;
                    column.ColumnEdit = editor;
                }
            }

            gridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False;
            gridView1.OptionsView.NewItemRowPosition = NewItemRowPosition.None;
            gridView1.OptionsNavigation.EnterMoveNextColumn = true;


            // The saved layout is applied once all columns exist. Editing is then switched off, so
            // the grid is display-only.
            reorderColumns();
            gridView1.OptionsBehavior.Editable = false;

            // The focused row keeps the same fixed blue background whether or not the grid has
            // focus.
            gridView1.Appearance.HideSelectionRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");
            gridView1.Appearance.FocusedRow.BackColor = System.Drawing.ColorTranslator.FromHtml("#0078D7");

            gridView1.EndUpdate();
        }

        /// <summary>
        /// Saved column properties are named as the profile name, an underscore, then the column
        /// name.
        /// </summary>
        private string getPropertyPrefix()
        {
            return Profile.Name + "_";
        }

        private bool reorderColumns()
        {
            // Only this menu item's properties whose names start with the prefix, compared without
            // case, are applied, in ascending display index.
            var columnProps = CurSession.EditColumnProperties.GetProperties(MenuItem).Where(col => col.ColumnName.ToLower().StartsWith(getPropertyPrefix().ToLower()));
            columnProps = columnProps.OrderBy(col => col.DisplayIndex);

            foreach (var prop in columnProps)
            {
                // Example: with profile name "Std", the stored name "Std_Amount" becomes "Amount"
                // and then matches the column "amount".
                string colname = prop.ColumnName.Replace(getPropertyPrefix(), "");
                var col = gridView1.Columns[colname.ToLower()];
                if (col != null)
                {
                    // A column hidden by its definition stays hidden. Only visible columns take
                    // the stored visibility, position and width.
                    if (col.Visible)
                    {
                        col.Visible = prop.Visible;
                        col.VisibleIndex = prop.DisplayIndex;
                        col.Width = prop.Width;
                    };
                }

            }

            return true;
        }

        /// <summary>
        /// Falls back to the id's string form when no cached template has that id.
        /// </summary>
        private string GetTemplateName(Guid id)
        {
            try
            {
                foreach (var template in _templates)
                {
                    if (template.Id == id)
                        return template.Name;
                };
                return id.ToString();
            }
            catch (Exception)
            {
                return id.ToString();
            }
        }

        /// <summary>
        /// Returns null when no cached header has the resolved id.
        /// </summary>
        public TemplateHeader GetSelectedTemplateObject()
        {
            Guid id = GetSelectedTemplate();
            return getTemplate(id);
        }

        /// <summary>
        /// A focused group row is used as it is; for a data row its parent group is used.
        /// int.MinValue is the grid's invalid handle, and when it turns up the method returns
        /// Guid.Empty.
        /// </summary>
        public Guid GetSelectedTemplate()
        {
            int selectedRow = gridView1.FocusedRowHandle;
            int lastGroupRow = -1;

            if (gridView1.IsGroupRow(selectedRow))
            {
                lastGroupRow = selectedRow;
            }
            else
            {
                int parentRow = gridView1.GetParentRowHandle(selectedRow);
                lastGroupRow = parentRow;
            }

            if (lastGroupRow != int.MinValue)
            {
                // Every child of a template group belongs to the same template, so the first
                // child's itemid identifies the group; nested group rows are descended to their first data row.
                int firstItem = gridView1.GetChildRowHandle(lastGroupRow, 0);
                while (gridView1.IsGroupRow(firstItem))
                    firstItem = gridView1.GetChildRowHandle(firstItem, 0);
                object val = gridView1.GetRowCellValue(firstItem, "itemid");
                // The itemid cell is converted through its string form, so it must hold text that
                // parses as a Guid.
                return new Guid(val.ToString());

            }
            else
                return Guid.Empty;
        }

        /// <summary>
        /// Public templates get the second image in imageList1 and others the first. An unknown id
        /// yields null, which sends the group-row handler to its text-only branch.
        /// </summary>
        private Image getImage(Guid templateId)
        {
            foreach (var template in _templates)
            {
                if (template.Id == templateId)
                {
                    if (template.IsPublic)
                        return imageList1.Images[1];
                    return imageList1.Images[0];
                }
            }
            return null;
        }

        /// <summary>
        /// Resolves a template id from any row handle, in the same way as GetSelectedTemplate; it
        /// is used while drawing group rows.
        /// </summary>
        private Guid getTemplateId(int rowHandle)
        {
            int lastGroupRow = -1;

            if (gridView1.IsGroupRow(rowHandle))
            {
                lastGroupRow = rowHandle;
            }
            else
            {
                int parentRow = gridView1.GetParentRowHandle(rowHandle);
                lastGroupRow = parentRow;
            }

            if (lastGroupRow != int.MinValue)
            {
                int firstItem = gridView1.GetChildRowHandle(lastGroupRow, 0);
                while (gridView1.IsGroupRow(firstItem))
                    firstItem = gridView1.GetChildRowHandle(firstItem, 0);
                object val = gridView1.GetRowCellValue(firstItem, "itemid");
                return new Guid(val.ToString());
            }
            else
            {
                return Guid.Empty;
            }
        }

        /// <summary>
        /// Draws each group row itself: the icon, then the name centred vertically, then the
        /// translated uses-amount label 100 pixels left of the right edge when the group's
        /// useamount value reads "true" in any letter case. Without an icon, it only sets GroupText
        /// to the name and marks the event handled.
        /// </summary>
        private void gridView1_CustomDrawGroupRow(object sender, DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs e)
        {
            GridView view = sender as GridView;
            GridGroupRowInfo info = e.Info as GridGroupRowInfo;


            string name = view.GetGroupRowValue(e.RowHandle, view.Columns["templatename"]).ToString();
            string amount = view.GetGroupRowValue(e.RowHandle, view.Columns["useamount"]).ToString().ToLower();
            string text = name;
            string amountText = amount == "true" ? "(" + Syveza.SharedSession.Session.Translate.GetText("BATCHWEB_LBL_USES_AMOUNT") + ")" : "";
            Guid templateId = getTemplateId(e.RowHandle);
            Image icon = getImage(templateId);

            if (icon == null)
            {
                info.GroupText = name;
                e.Handled = true;
            }
            else
            {


                System.Drawing.Point iconPos = GetImgPos(info);
                System.Drawing.Point textPos = GetTextPos(e, icon, text, iconPos);

                // The background is painted first so the button, outline, text and icon drawn
                // after it stay visible.
                _Painter.GroupRow.DrawGroupRowBackground(info);
                _Painter.OpenCloseButton.DrawObject(new OpenCloseButtonInfoArgs(e.Cache, info.ButtonBounds, info.GroupExpanded, info.AppearanceGroupButton, DevExpress.Utils.Drawing.ObjectState.Normal));
                e.Graphics.DrawRectangle(e.Cache.GetPen(gridView1.Appearance.GroupRow.BackColor), e.Bounds);
                e.Graphics.DrawString(text, e.Appearance.Font, e.Cache.GetSolidBrush(e.Appearance.ForeColor), textPos);
                e.Graphics.DrawString(amountText, e.Appearance.Font, e.Cache.GetSolidBrush(e.Appearance.ForeColor), new Point(e.Bounds.Width - 100, textPos.Y));
                e.Graphics.DrawImage(icon, iconPos);
                e.Handled = true;
            }
        }

        /// <summary>
        /// X starts right after the image, and Y centres the measured text height in the row.
        /// Example: bounds Y 40 and height 22 with text height 14 give Y = 40 + (22 - 14) / 2 = 44.
        /// </summary>
        System.Drawing.Point GetTextPos(DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs e, System.Drawing.Image img, string text, System.Drawing.Point imgPos)
        {
            int height = Convert.ToInt32(e.Graphics.MeasureString(text, e.Appearance.Font).Height);
            return new System.Drawing.Point(imgPos.X + img.Width, e.Bounds.Location.Y + (e.Bounds.Height - height) / 2);
        }

        /// <summary>
        /// Places the image 5 pixels right of the expand button, at the top of the data area.
        /// </summary>
        System.Drawing.Point GetImgPos(DevExpress.XtraGrid.Views.Grid.ViewInfo.GridGroupRowInfo info)
        {
            return new System.Drawing.Point(info.ButtonBounds.Right + 5, info.DataBounds.Y);
        }

        /// <summary>
        /// Lets the default painter draw the group row, then draws the first image in imageList1
        /// just past the group's display text, measured from the button's right edge.
        /// </summary>
        public void CustomDrawSubjectColumnGroupRow(
            DevExpress.XtraGrid.Views.Base.RowObjectCustomDrawEventArgs e,
            GridView view,
            DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel,
            ImageList imgList)
        {
            GridGroupRowInfo info = e.Info as GridGroupRowInfo;
            e.Painter.DrawObject(e.Info);

            // Retrieves the focused row's data source index. 
            int dsIndex = view.GetDataSourceRowIndex(e.RowHandle);

            System.Drawing.Image im = imageList1.Images[0];

            // Calculates the position to place the image based on the text width. 
            System.Drawing.Point point = GetImagePosition(new Point(info.ButtonBounds.Right, info.ButtonBounds.Y), e.Graphics, info.Appearance.Font, view.GetGroupRowDisplayText(e.RowHandle));

            // Draws the image based on the calculated position.             
            e.Graphics.DrawImage(im, point);
        }

        /// <summary>
        /// Example: a button right edge at X 20 and text 80 pixels wide give X = 20 + 80 + 5 = 105,
        /// at the button's Y.
        /// </summary>
        private static Point GetImagePosition(System.Drawing.Point buttonRightCorner, System.Drawing.Graphics graphics, System.Drawing.Font font, string text)
        {
            // Calculates a text width in a row. 
            int widthOfText = Convert.ToInt32(graphics.MeasureString(text, font).Width);

            // Defines the distance between the text and the image. 
            int imageMargin = 5;
            return new Point(buttonRightCorner.X + widthOfText + imageMargin, buttonRightCorner.Y);
        }

        private TemplateHeader getTemplate(Guid templateId)
        {
            foreach (var template in _templates)
            {
                if (template.Id == templateId)
                    return template;
            }
            return null;
        }

        /// <summary>
        /// A public template needs Execute rights on CUSTOMLIST_TEMPLATE_PUBLIC, or an error box is
        /// shown and nothing is deleted. When any accounting template references it, a warning
        /// replaces the plain confirmation. Grid rows are removed only when the API reports
        /// success.
        /// </summary>
        private void deleteTemplate()
        {
            Guid templateId = GetSelectedTemplate();

            BFOnline.AccountingTemplate.Library.AccountingTemplatesClass templates = new BFOnline.AccountingTemplate.Library.AccountingTemplatesClass(Syveza.SharedSession.Session, true);
            TemplateHeader template = getTemplate(templateId);
            if (template == null)
                return;
            if (template.IsPublic && !Syveza.SharedSession.Session.AccessControl.Permissions.GetPermission("CUSTOMLIST_TEMPLATE_PUBLIC").Execute)
            {
                MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_DELETE_NOACCESS"),
                    Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_DELETE_ERROR"),
                    MessageBoxButtons.OK);
            }
            else
            {
                // Accounting templates are force-reloaded so the reference check sees current
                // data.
                var consumers = templates.GetAccountingTemplates(Syveza.Enumerations.CollectionLoadOption.ForceReload);
                if (consumers.Where(x => x.AccountingTemplateId == template.Id).Any())
                {
                    if (MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("ACCOUNTING_TEMPLATE_DELETE_WARNING"),
                        Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_DELETE_caption"),
                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.Yes)
                    {
                        if (Syveza.SharedSession.Session.ApiClient.CustomList_Template_Delete(template.Id))
                        {
                            removeTemplate(gridView1.FocusedRowHandle);
                        }
                    }
                }
                else if (MessageBox.Show(Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_DELETE_MESSAGE"),
                   Syveza.SharedSession.Session.Translate.GetText("CUSTOMLIST_TEMPLATE_DELETE_caption"),
                   MessageBoxButtons.YesNo) == DialogResult.Yes)
                {
                    if (Syveza.SharedSession.Session.ApiClient.CustomList_Template_Delete(template.Id))
                    {
                        removeTemplate(gridView1.FocusedRowHandle);
                    }
                }
            }
        }

        /// <summary>
        /// Deletes the data rows of the group holding rowHandle. The child count is read once, and
        /// each pass deletes child 0, relying on the remaining children moving up after each
        /// delete. Returns false when no group is found.
        /// </summary>
        public bool removeTemplate(int rowHandle)
        {
            int selectedRow = rowHandle;
            int lastGroupRow = -1;

            if (gridView1.IsGroupRow(selectedRow))
            {
                lastGroupRow = selectedRow;
            }
            else
            {
                int parentRow = gridView1.GetParentRowHandle(selectedRow);
                lastGroupRow = parentRow;
            }


            if (lastGroupRow != int.MinValue)
            {
                int count = gridView1.GetChildRowCount(lastGroupRow);
                for (int i = 0; i < count; i++)
                {
                    int firstItem = gridView1.GetChildRowHandle(lastGroupRow, 0);
                    gridView1.DeleteRow(firstItem);
                }
                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// The Delete key on the grid is the only place in this class that starts a template
        /// deletion.
        /// </summary>
        private void gridControl1_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Delete)
            {
                deleteTemplate();
            }
        }

        private void gridView1_FocusedRowChanged(object sender, DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs e)
        {
            // The delegate is copied to a local so the null check and the call use the same value
            // even if it is reassigned in between.
            EventHandler<TemplateRowChanged> trc = TemplateSelectedEvent;
            trc?.Invoke(sender, new TemplateRowChanged(e.FocusedRowHandle, e.PrevFocusedRowHandle, GetSelectedTemplateObject()));
        }
    }

    #region Class TemplateRowChanged

    /// <summary>
    /// Carries the new and previous focused row handles plus the template resolved for the new
    /// focus, which may be null.
    /// </summary>
    public class TemplateRowChanged : EventArgs
    {
        public TemplateRowChanged(int focusedRowHandle, int prevFocusedRowHandle, TemplateHeader templateHeader)
        {
            FocusedRowHandle = focusedRowHandle;
            PrevFocusedRowHandle = prevFocusedRowHandle;
            Template = templateHeader;
        }

        public int FocusedRowHandle { get; }
        public int PrevFocusedRowHandle { get; }
        public TemplateHeader Template { get; }
    }
    #endregion
}
