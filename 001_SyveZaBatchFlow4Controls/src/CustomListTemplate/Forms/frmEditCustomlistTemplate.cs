/*
 * Hosts ctrlEditTemplate on the given template; the form adds only Cancel, so the control's
 * SaveAndCloseEvent is the only way it ends with OK.
 */
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms
{
    /// <summary>
    /// Edits the name, type and lines of a template; the control's save button closes it with OK.
    /// </summary>
    public class frmEditCustomlistTemplate : HostForm
    {
        private readonly ctrlEditTemplate _editTemplate = new ctrlEditTemplate();

        public frmEditCustomlistTemplate(TemplateHeader template)
        {
            Host(_editTemplate, "CUSTOMLIST_TEMPLATE_EDIT");
            AddButton("CANCEL", DialogResult.Cancel);
            // The template is set before the handler is hooked and before Initialize, so the
            // control already has it when it initializes.
            _editTemplate.SelectedTemplate = template;
            _editTemplate.SaveAndCloseEvent += (sender, e) =>
            {
                // Setting the result before Close makes the caller's ShowDialog return OK.
                DialogResult = DialogResult.OK;
                Close();
            };
            _editTemplate.Initialize();
        }

        public void DefaultPublic()
        {
            _editTemplate.DefaultPublic();
        }
    }
}
