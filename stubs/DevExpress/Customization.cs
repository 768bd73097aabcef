// Stand-in for DevExpress WinForms (not the vendor's code): the grid view's column chooser
// (DevExpress.XtraGrid.Views.Grid.Customization). Only the members the program uses.
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Localization;

namespace DevExpress.XtraGrid.Views.Grid.Customization
{
    /// <summary>A small tool window at the grid's lower right listing its hidden columns (those shown in the
    /// customization form); a double-click on one shows it again.</summary>
    public class CustomizationForm : Form
    {
        readonly GridView view;
        readonly ListBox list = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };
        public CustomizationForm(GridView view)
        {
            this.view = view;
            Text = GridLocalizer.Active.GetLocalizedString(GridStringId.CustomizationFormText);
            FormBorderStyle = FormBorderStyle.SizableToolWindow;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.Manual;
            Size = new Size(260, 240);
            var grid = view.GridControl.RectangleToScreen(view.GridControl.ClientRectangle);
            Location = new Point(grid.Right - Width, grid.Bottom - Height);
            Controls.Add(list);
            list.DoubleClick += (s, e) => { if (list.SelectedItem is GridColumn c) view.SetColumnVisible(c, true); };
            view.ColumnPositionChanged += Fill;
            FormClosed += (s, e) => view.ColumnPositionChanged -= Fill;
            Fill(null, EventArgs.Empty);
        }
        void Fill(object sender, EventArgs e)
        {
            list.Items.Clear();
            list.Items.AddRange(view.Columns.Where(c => !c.Visible && c.OptionsColumn.ShowInCustomizationForm).ToArray());
        }
    }
}
