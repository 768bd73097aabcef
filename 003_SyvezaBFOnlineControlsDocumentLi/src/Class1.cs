/*
 * Shows a Document entity's properties in a docked, read-from-object PropertyGrid inside a
 * WinForms user control. Callers construct the control, which builds the grid, then call
 * Initialize with a document id.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syveza.Entities;
using Infragistics.Win.UltraWinGrid;
using static Syveza.Invoices;

namespace Syveza.BFOnline.Controls.DocumentList
{
    public class DocumentListPlaceholder
    {
        public DocumentListPlaceholder()
        {
        }
    }

    public class ctrlDocumentProperties : UserControl
    {
        internal PropertyGrid DocumentPropertyGrid;
        private IContainer components = null;

        public ctrlDocumentProperties()
        {
            InitializeComponent();
        }
        
        /// <summary>
        /// Loads the entity through the shared session and makes it the grid's selected object,
        /// replacing any previous one on repeated calls.
        /// </summary>
        public void Initialize(Guid docId)
        {
            Document eDoc = new Document(docId, ref Syveza.SharedSession.Session);

            // Fill in fields
            DocumentPropertyGrid.SelectedObject = eDoc;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Layout stays suspended until the grid is added, and the grid then fills the whole
        /// control with its toolbar hidden.
        /// </summary>
        private void InitializeComponent()
        {
            DocumentPropertyGrid = new PropertyGrid();
            this.SuspendLayout();
            DocumentPropertyGrid.Dock = DockStyle.Fill;
            DocumentPropertyGrid.Location = new Point(0, 0);
            DocumentPropertyGrid.Name = "pg";
            DocumentPropertyGrid.Size = new Size(548, 388);
            DocumentPropertyGrid.TabIndex = 2;
            DocumentPropertyGrid.ToolbarVisible = false;
            this.AutoScaleMode = AutoScaleMode.Inherit;
            this.Controls.Add(DocumentPropertyGrid);
            this.Name = "ctrlDocumentProperties";
            this.Size = new Size(548, 388);
            this.ResumeLayout(false);
        }
    }
}
