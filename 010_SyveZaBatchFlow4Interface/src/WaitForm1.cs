using DevExpress.XtraSplashScreen;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface
{
    /// <summary>
    /// The wait form the company page shows while it loads: a moving bar under "please wait".
    /// </summary>
    public class WaitForm1 : WaitForm
    {
        public WaitForm1()
        {
            var label = new DevExpress.XtraEditors.LabelControl() { Text = Session.Translate.GetText("PLEASEWAIT"), Location = new System.Drawing.Point(21, 14) };
            var progressBar = new DevExpress.XtraEditors.MarqueeProgressBarControl() { Location = new System.Drawing.Point(21, 35), Size = new System.Drawing.Size(250, 12) };
            ClientSize = new System.Drawing.Size(292, 66);
            Controls.Add(label);
            Controls.Add(progressBar);
        }
    }
}
