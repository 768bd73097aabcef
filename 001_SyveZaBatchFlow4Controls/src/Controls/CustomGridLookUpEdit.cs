using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace SyveZa.BatchFlow4.Controls.Controls
{
    /// <summary>
    /// The program's own grid lookup editor: ctrlCustomList's list columns and 010's deputy cells
    /// (OutOfOfficeControl tells its editors from others by it and sizes their popups to their rows).
    /// </summary>
    public class CustomGridLookUpEdit : GridLookUpEdit
    {
    }

    /// <summary>
    /// The settings of a list column's or a deputy cell's lookup editor; the grid edits the cell with a
    /// CustomGridLookUpEdit made from it.
    /// </summary>
    public class RepositoryItemCustomGridLookUpEdit : RepositoryItemGridLookUpEdit
    {
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new CustomGridLookUpEdit());
    }
}
