using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Syveza.Tests.Shared
{
    /// <summary>Reaching into a screen and acting on it as a user does, for the C# tests of screens.</summary>
    public static class Ui
    {
        /// <summary>The value of the object's field (a control of a form, say).</summary>
        public static T Get<T>(object o, string name)
        {
            return (T)o.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.Instance).GetValue(o);
        }

        /// <summary>Raises the control's event through its On... method, as a key or click does.</summary>
        public static void Raise(Control c, string method, EventArgs e)
        {
            c.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { e });
        }

        /// <summary>A left click at x, y, as the window system gives it to the control (the press first takes the focus).</summary>
        public static void Click(Control c, int x, int y)
        {
            var wndProc = typeof(Control).GetMethod("WndProc", BindingFlags.NonPublic | BindingFlags.Instance);
            foreach (var (msg, buttons) in new[] { (0x201, 1), (0x202, 0) })
                wndProc.Invoke(c, new object[] { Message.Create(c.Handle, msg, (IntPtr)buttons, (IntPtr)(y << 16 | x)) });
            Application.DoEvents();
        }

        /// <summary>Runs act, closing each modal dialog it opens; returns each dialog's type and caption.</summary>
        public static List<string> Dialogs(Action act)
        {
            var seen = new List<string>();
            var t = new Timer { Interval = 50 };
            t.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    seen.Add(f.GetType().Name + ": " + f.Text);
                    f.DialogResult = DialogResult.Cancel;
                }
            };
            t.Start();
            try { act(); } finally { t.Dispose(); }
            return seen.Distinct().ToList();
        }

        /// <summary>Runs act; the first modal form of type T it opens is handed to answer, which fills and closes it as a user does.</summary>
        public static void Answer<T>(Action<T> answer, Action act) where T : Form
        {
            var t = new Timer { Interval = 50 };
            t.Tick += (s, e) =>
            {
                var form = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Modal);
                if (form == null) return;
                t.Stop();
                answer(form);
            };
            t.Start();
            try { act(); } finally { t.Dispose(); }
        }
    }
}
