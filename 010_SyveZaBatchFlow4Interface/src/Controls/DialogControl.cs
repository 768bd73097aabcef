/*
 * A message panel: each constructor sets the header, message and button captions, using the
 * translated "OK" text when no OK caption is given. If no cancel caption is given, the cancel
 * button's layout item is hidden. Clicking either button removes the panel from its parent, then
 * raises AgreeDialog or CancelDialog, so subscribers run after the panel is detached. The static
 * helpers walk up the parent chain to find an ancestor of one exact type.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public partial class DialogControl : DevExpress.XtraEditors.XtraUserControl
    {
        public event EventHandler CancelDialog;
        public event EventHandler AgreeDialog;

        public DialogControl(string header, string message, string ok = null, string cancel = null)
        {
            InitializeComponent();

            if(ok == null)
                ok = Session.Translate.GetText("OK");

            // A null cancel hides the cancel button's layout item, but the button still gets the
            // translated "CANCEL" caption below.
            if(cancel == null)
            {
                layoutCancelButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }

            lblHeader.Text = header;
            lblMessage.Text = message;
            btnOkModal.Text = ok;

            if(cancel == null)
                btnCancelModal.Text = Session.Translate.GetText("CANCEL");
            else
                btnCancelModal.Text = cancel;

            // Takes both buttons off layoutControl2's style controller and gives them the
            // UltraFlat style with no focus rectangle.
            setButtons();

        }

        public DialogControl(Color actionColor, string header, string message, string ok = null, string cancel = null)
        {
            InitializeComponent();

            if (ok == null)
                ok = Session.Translate.GetText("OK");

            if (cancel == null)
            {
                layoutCancelButton.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            }

            lblHeader.Text = header;
            lblMessage.Text = message;
            btnOkModal.Text = ok;

            if (cancel == null)
                btnCancelModal.Text = Session.Translate.GetText("CANCEL");
            else
                btnCancelModal.Text = cancel;

            setButtons();
            // Set after setButtons, so actionColor replaces the OK button's background color from
            // InitializeComponent.
            btnOkModal.Appearance.BackColor = actionColor;
        }

        private void setButtons()
        {
            btnCancelModal.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            btnCancelModal.StyleController = null;
            btnCancelModal.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;

            btnOkModal.LookAndFeel.SetStyle(DevExpress.LookAndFeel.LookAndFeelStyle.UltraFlat, false, false);
            btnOkModal.StyleController = null;
            btnOkModal.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.False;
        }

        /// <summary>
        /// Parent must be non-null here; the panel is removed before CancelDialog fires.
        /// </summary>
        private void btnCancelModal_Click(object sender, EventArgs e)
        {
            // Dialog result CANCEL
            Parent.Controls.Remove(this);
            CancelDialog?.Invoke(this, e);
        }

        private void btnOkModal_Click(object sender, EventArgs e)
        {
            // Dialog result OK
            Parent.Controls.Remove(this);
            AgreeDialog?.Invoke(this, e);
        }

        public static Control GetHeaderWindowControl(Control parent, Type target)
        {
            // Compares exact runtime types, so a subclass of target does not match. The control
            // passed in is checked before its ancestors, and null comes back when no control in
            // the chain matches.
            if (parent.GetType() == target)
            {
                return parent;
            } else
            {
                if (parent.Parent != null)
                {
                    var result = GetHeaderWindowControl(parent.Parent, target);
                    if (result != null) return result;
                }
                return null;
            }
        }

        /// <summary>
        /// Runs the same upward search and returns the match as dynamic.
        /// </summary>
        public static dynamic GetHeaderWindowControl<T>(Control parent, Type target)
        {
            if (parent.GetType() == target)
            {
                return parent;
            }
            else
            {
                if (parent.Parent != null)
                {
                    dynamic result = GetHeaderWindowControl<T>(parent.Parent, target);
                    if (result != null) return result;
                }
                return null;
            }
        }
    }
}
