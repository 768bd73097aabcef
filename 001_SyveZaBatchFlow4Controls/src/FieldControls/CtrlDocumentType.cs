/*
 * Wraps a single-column lookup editor that lets the user pick a document type by name and exposes
 * the chosen type's Id as an int. Initialize must run first: it fetches the types from the
 * session's API client, keeps the full list and binds only the visible entries, showing Name and
 * storing Id. Each edit to the lookup raises SelectionChanged with the new Id, or 0 when cleared,
 * and ShowInvisibleFields rebinds the full stored list.
 */
using Syveza.BFOnline.Library.DTO;
using static Syveza.SharedSession;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.FieldControls
{
    public partial class CtrlDocumentType : UserControl
    {
        /// <summary>
        /// Unfiltered list from the API, hidden types included; only Initialize sets it, and
        /// ShowInvisibleFields binds it as is.
        /// </summary>
        private List<DocumentType> _documentTypes;

        public event ValueChangedEventHandler SelectionChanged;

        /// <summary>
        /// Constructor
        /// </summary>
        public CtrlDocumentType()
        {
            InitializeComponent();
        }

        protected virtual void OnValueChanged(int value)
        {
            if (SelectionChanged != null)
            {
                SelectionChanged(this, value);
            }
        }

        /// <summary>
        /// Initializes control
        /// </summary>
        public void Initialize()
        {
            _documentTypes = Session.ApiClient.GetDocumentTypes();
            // ToList binds a separate filtered copy, so hidden types stay in _documentTypes but
            // cannot be selected until ShowInvisibleFields.
            lookUpList.Properties.DataSource = _documentTypes.Where(x => x.Visible == true).ToList();
            lookUpList.Properties.DisplayMember = "Name";
            lookUpList.Properties.ValueMember = "Id";
        }

        /// <summary>
        /// Gets/sets value
        /// </summary>
        public int Value
        {
            get
            {
                if (lookUpList.EditValue != null)
                {
                    // EditValue is unboxed to int; with nothing selected the getter returns 0, so
                    // 0 also means "no selection".
                    return (int)lookUpList.EditValue;
                }
                else return 0;
            }
            set
            {
                lookUpList.EditValue = value;
            }

        }

        /// <summary>
        /// ReadOnly
        /// </summary>
        public bool ReadOnly
        {
            get
            {
                return lookUpList.ReadOnly;
            }
            set
            {
                lookUpList.ReadOnly = value;
            }
        }

        /// <summary>
        /// Sets control's foreground color
        /// </summary>
        public Color ForeColor
        {
            get
            {
                return lookUpList.ForeColor;
            }
            set
            {
                lookUpList.ForeColor = value;
            }
        }

        /// <summary>
        /// Sets control's background color
        /// </summary>
        public Color BackColor
        {
            get
            {
                return lookUpList.BackColor;
            }
            set
            {
                lookUpList.BackColor = value;
            }
        }

        private void lookUpList_EditValueChanged(object sender, EventArgs e)
        {
            if (lookUpList.EditValue != null)
            {
                // Matches the Value getter: a cleared selection is reported to listeners as 0.
                OnValueChanged((int)lookUpList.EditValue);
            }
            else OnValueChanged(0);
        }

        /// <summary>
        /// Sets datasource with all items
        /// </summary>
        public void ShowInvisibleFields()
        {
            // Swaps in the unfiltered list so hidden types become selectable; nothing in this
            // control restores the visible-only list afterwards.
            lookUpList.Properties.DataSource = _documentTypes;
        }
    }
}
