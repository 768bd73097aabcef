/*
 * Keeps a single date, the start of the booking period, in the shared session configuration under
 * "BookingPeriodeStart" as a tick count in a decimal string. Initialize fills the editor from that
 * key; SaveValue writes the editor's date back.
 */
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.ClosedPeriode
{
    public partial class ctrlClosedPeriode : UserControl
    {
        public ctrlClosedPeriode()
        {
            InitializeComponent();
        }

        public void Initialize()
        {
            string str = Syveza.SharedSession.Session.Configuration.GetKeyValue("BookingPeriodeStart");
            Int64 dtint = 0;
            try
            {
                dtint = Convert.ToInt64(str);
            }
            catch (Exception)
            {
                dtint = 0;
            }

            // A zero or unparsable value leaves the editor as the designer set it.
            if (dtint > 0)
            {
                DateTime dt = new DateTime(dtint);
                dateEdit1.DateTime = dt;
            }
        }

        public void SaveValue()
        {
            DateTime dt = this.dateEdit1.DateTime;
            long l = dt.Ticks;

            Syveza.SharedSession.Session.Configuration.SetKeyValue("BookingPeriodeStart", l.ToString());
        }
    }
}
