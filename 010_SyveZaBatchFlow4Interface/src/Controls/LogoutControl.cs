using System;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Asks whether to log out. It is a DialogControl whose confirm is Logout and whose cancel is
    /// CancelLogout.
    /// </summary>
    public class LogoutControl : DialogControl
    {
        public event EventHandler CancelLogout { add { CancelDialog += value; } remove { CancelDialog -= value; } }
        public event EventHandler Logout { add { AgreeDialog += value; } remove { AgreeDialog -= value; } }

        public LogoutControl()
            : base(Session.Translate.GetText("LOGOUT"), Session.Translate.GetText("LOGOUT_ARE_YOU_SURE"),
                   Session.Translate.GetText("LOGOUT"), Session.Translate.GetText("CANCEL"))
        {
        }
    }
}
