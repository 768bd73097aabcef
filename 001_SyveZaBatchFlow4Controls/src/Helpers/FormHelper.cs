/*
 * Scales a form's width and height by the screen's DPI, taking the larger of the horizontal and
 * vertical DPI, so that a layout sized at 96 DPI keeps its proportions.
 */
using System;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.Helpers
{
    public static class FormHelper
    {
        /// <summary>
        /// Resize form to device DPI
        /// </summary>
        /// <param name="form">Form to resize</param>
        public static void SizeToScale(this Form form)
        {
            using (var graphics = form.CreateGraphics())
            {
                if (graphics != null) {
                    // 96 DPI is the 100% baseline: at 144 DPI the scale is 1.5, so a 400×300 form
                    // becomes 600×450; at 96 DPI nothing changes.
                    var scale = Math.Max(graphics.DpiX, graphics.DpiY) / 96d;
                    form.Width = Convert.ToInt32(Convert.ToDouble(form.Width.ToString()) * scale);
                    form.Height = Convert.ToInt32(Convert.ToDouble(form.Height.ToString()) * scale);
                }
            }
        }
    }
}
