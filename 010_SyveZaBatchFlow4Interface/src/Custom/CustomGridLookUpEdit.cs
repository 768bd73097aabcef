using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace SyveZa.BatchFlow4.Interface.Custom
{
    /// <summary>
    /// The program's own grid lookup editor, so that a popup handler can tell its editors from
    /// others (OutOfOfficeControl sizes their popups to their rows). A grid cell with this
    /// repository item gets a CustomGridLookUpEdit.
    /// </summary>
    public class RepositoryItemCustomGridLookUpEdit : RepositoryItemGridLookUpEdit
    {
        public override string EditorTypeName => nameof(CustomGridLookUpEdit);

        public override BaseEdit CreateEditor() => BaseEdit.CreateFor(this, () => new CustomGridLookUpEdit());
    }

    public class CustomGridLookUpEdit : GridLookUpEdit
    {
        public override string EditorTypeName => nameof(CustomGridLookUpEdit);

        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCustomGridLookUpEdit();

        public new RepositoryItemCustomGridLookUpEdit Properties => (RepositoryItemCustomGridLookUpEdit)base.Properties;
    }
}
