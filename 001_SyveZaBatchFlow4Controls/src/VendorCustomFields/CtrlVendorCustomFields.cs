using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO;

namespace SyveZa.BatchFlow4.Controls.VendorCustomFields
{
    /// <summary>
    /// The customer-defined fields of a creditor: a caption and a text box for each field the
    /// company has defined, filled with the creditor's values.
    /// </summary>
    public class CtrlVendorCustomFields : UserControl
    {
        private readonly TableLayoutPanel _fields = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, AutoScroll = true };
        private readonly List<TextBox> _boxes = new List<TextBox>();
        private string _vendorNo = "";

        public CtrlVendorCustomFields()
        {
            _fields.ColumnStyles.Add(new ColumnStyle(SizeType.AutoSize));
            _fields.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            Controls.Add(_fields);
        }

        /// <summary>The creditor number; setting it shows that creditor's values.</summary>
        public string VendorNo
        {
            get { return _vendorNo; }
            set
            {
                _vendorNo = value ?? "";
                LoadData();
            }
        }

        /// <summary>Builds a row for each field the company has defined.</summary>
        public void Initialize()
        {
            _fields.Controls.Clear();
            _boxes.Clear();
            foreach (CustomVendorField field in Syveza.SharedSession.Session.ApiClient.GetCustomVendorFields() ?? new List<CustomVendorField>())
            {
                var box = new TextBox { Tag = field.ColumnName, ReadOnly = field.IsReadonly, Dock = DockStyle.Fill };
                _fields.Controls.Add(new Label { Text = field.Label, AutoSize = true, Anchor = AnchorStyles.Left });
                _fields.Controls.Add(box);
                _boxes.Add(box);
            }
            LoadData();
        }

        private void LoadData()
        {
            foreach (TextBox box in _boxes)
                box.Text = "";
            if (_vendorNo.Length == 0 || _boxes.Count == 0)
                return;
            foreach (FieldData data in Syveza.SharedSession.Session.ApiClient.GetCustomVendorData(_vendorNo) ?? new List<FieldData>())
            {
                TextBox box = _boxes.FirstOrDefault(b => string.Equals((string)b.Tag, data.Name, StringComparison.OrdinalIgnoreCase));
                if (box != null)
                    box.Text = Convert.ToString(data.Value);
            }
        }

        /// <summary>
        /// Saves the values of the fields that can be edited, under vendorNo when one is given (the
        /// creditor's number as just saved, which may differ from the one shown), else under VendorNo.
        /// The values typed are kept: nothing is read again.
        /// </summary>
        public void SaveData(string vendorNo = null)
        {
            if (vendorNo != null)
                _vendorNo = vendorNo;
            if (_vendorNo.Length == 0 || _boxes.Count == 0)
                return;
            var data = _boxes.Where(b => !b.ReadOnly).Select(b => new FieldData((string)b.Tag, b.Text)).ToList();
            Syveza.SharedSession.Session.ApiClient.SaveCustomVendorData(_vendorNo, data);
        }
    }
}
