using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace SyveZa.BatchFlow4.Interface.Custom
{
    /// <summary>
    /// The program's own grid lookup editor, so that a popup handler can tell its editors from
    /// others (OutOfOfficeControl sizes their popups to their rows).
    /// </summary>
    public class CustomGridLookUpEdit : GridLookUpEdit
    {
    }

    /// <summary>
    /// The settings of a deputy cell's lookup; the grid edits the cell with a CustomGridLookUpEdit
    /// made from it.
    /// </summary>
    public class RepositoryItemCustomGridLookUpEdit : RepositoryItemGridLookUpEdit
    {
        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new CustomGridLookUpEdit());
    }
}
