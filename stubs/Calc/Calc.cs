// Stand-in for the Windows calculator (calc.exe), which the program starts by name: a window where
// an arithmetic expression typed and ended with Enter is replaced by its result.
using System;
using System.Data;
using System.Windows.Forms;

namespace Calc
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            var box = new TextBox { Dock = DockStyle.Top };
            box.KeyDown += (s, e) =>
            {
                if (e.KeyCode != Keys.Enter) return;
                try { box.Text = Convert.ToString(new DataTable().Compute(box.Text, null)); }
                catch (Exception) { box.Text = "?"; }
                box.SelectAll();
            };
            var form = new Form { Text = "Calculator", ClientSize = new System.Drawing.Size(240, box.Height) };
            form.Controls.Add(box);
            Application.Run(form);
        }
    }
}
