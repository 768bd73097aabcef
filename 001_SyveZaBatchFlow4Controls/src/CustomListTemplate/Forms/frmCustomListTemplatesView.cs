/*
 * Hosts ctrlTemplatesList and forwards Columns, Profile, VendorNo, MenuItem and CurSession
 * straight to it. Initialize loads the list using LoadPrivates. OK copies the focused template's
 * id and object into TemplateId and TemplateObject, which keep their defaults after Cancel. Edit
 * opens frmEditCustomlistTemplate on the focused template and reloads the list when that form
 * returns OK.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.CustomListTemplate.Forms
{
    /// <summary>
    /// Lists a creditor's templates of one custom list to choose from; Edit opens the focused
    /// template, OK returns it in TemplateId and TemplateObject.
    /// </summary>
    public class frmCustomListTemplatesView : HostForm
    {
        private readonly ctrlTemplatesList _templatesList = new ctrlTemplatesList();

        public frmCustomListTemplatesView()
        {
            Host(_templatesList, "CUSTOMLIST_TEMPLATE_CHOOSE");
            AddButton("CANCEL", DialogResult.Cancel);
            // The button's result stays OK, so the form closes even when nothing is focused;
            // TemplateId and TemplateObject then hold whatever the list returns when nothing is
            // selected.
            AddButton("OK", DialogResult.OK, (sender, e) =>
            {
                TemplateId = _templatesList.GetSelectedTemplate();
                TemplateObject = _templatesList.GetSelectedTemplateObject();
            });
            // DialogResult.None keeps this form open while the edit dialog runs and after it
            // closes.
            AddButton("EDIT", DialogResult.None, (sender, e) => EditTemplate());
        }

        public List<Column> Columns { get => _templatesList.Columns; set => _templatesList.Columns = value; }
        public Profile Profile { get => _templatesList.Profile; set => _templatesList.Profile = value; }
        public string VendorNo { get => _templatesList.VendorNo; set => _templatesList.VendorNo = value; }
        public Guid MenuItem { get => _templatesList.MenuItem; set => _templatesList.MenuItem = value; }
        public Syveza.Session CurSession { get => _templatesList.CurSession; set => _templatesList.CurSession = value; }

        /// <summary>False lists only the creditor's public templates.</summary>
        public bool LoadPrivates { get; set; } = true;

        /// <summary>True makes a template edited from here public.</summary>
        public bool ShouldDefaultPublic { get; set; }

        public Guid TemplateId { get; private set; }
        public TemplateHeader TemplateObject { get; private set; }

        /// <summary>False when the creditor has no template to show.</summary>
        public bool Initialize()
        {
            // Uses LoadPrivates as it is when called, so the reload after an edit picks up a value
            // changed since the first load.
            return _templatesList.Initialize(LoadPrivates);
        }

        private void EditTemplate()
        {
            TemplateHeader template = _templatesList.GetSelectedTemplateObject();
            // With no focused template, Edit does nothing.
            if (template == null)
                return;
            using (var editForm = new frmEditCustomlistTemplate(template))
            {
                if (ShouldDefaultPublic)
                    editForm.DefaultPublic();
                // Reloading after OK brings the list up to date with the edited template; Cancel
                // leaves the list as it was.
                if (editForm.ShowDialog(this) == DialogResult.OK)
                    Initialize();
            }
        }
    }
}
