// Stand-in for the remote-support program that Help > Remote Support downloads from the
// configuration's SUPPORT_LINK and starts. No remote session can be opened from here: it says so.
using System;
using System.Windows.Forms;

namespace SupportTool
{
    static class Program
    {
        [STAThread]
        static void Main()
        {
            MessageBox.Show("Remote support cannot be started on this machine.", "Remote Support");
        }
    }
}
