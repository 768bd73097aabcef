using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace SyveZa.BatchFlow4.Controls.Controls
{
    /// <summary>
    /// The lookup editor of ctrlCustomList's list columns.
    /// </summary>
    public class CustomGridLookUpEdit : GridLookUpEdit
    {
    }

    /// <summary>
    /// The settings of a list column's lookup editor; the grid edits the cell with a
    /// CustomGridLookUpEdit made from it.
    /// </summary>
    public class RepositoryItemCustomGridLookUpEdit : RepositoryItemGridLookUpEdit
    {
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new CustomGridLookUpEdit());
    }
}
