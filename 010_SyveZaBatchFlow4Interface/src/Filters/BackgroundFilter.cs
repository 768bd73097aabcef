using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Interface.Filters.BackgroundFilter
{
    /// <summary>
    /// Takes a picture of a control as it is drawn now; the dialogs lay it, blurred, behind themselves.
    /// </summary>
    public static class Screenshot
    {
        public static Bitmap TakeSnapshot(Control control)
        {
            Bitmap bitmap = new Bitmap(Math.Max(1, control.Width), Math.Max(1, control.Height), PixelFormat.Format32bppArgb);
            control.DrawToBitmap(bitmap, new Rectangle(0, 0, bitmap.Width, bitmap.Height));
            return bitmap;
        }
    }

    public static class BitmapFilter
    {
        /// <summary>
        /// Blurs the bitmap in place: weight times over, each pixel becomes the weighted average of
        /// its 3x3 neighbourhood (centre 4, sides 2, corners 1), done as a 1-2-1 pass along the
        /// rows and one down the columns. Edge pixels count the nearest pixel inside the bitmap.
        /// </summary>
        public static void GaussianBlur(Bitmap bitmap, int weight)
        {
            Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
            BitmapData data = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
            byte[] pixels = new byte[data.Stride * bitmap.Height];
            Marshal.Copy(data.Scan0, pixels, 0, pixels.Length);
            byte[] buffer = new byte[pixels.Length];
            for (int pass = 0; pass < weight; pass++)
            {
                Smooth(pixels, buffer, bitmap.Width, bitmap.Height, 4, data.Stride);
                Smooth(buffer, pixels, bitmap.Height, bitmap.Width, data.Stride, 4);
            }
            Marshal.Copy(pixels, 0, data.Scan0, pixels.Length);
            bitmap.UnlockBits(data);
        }

        /// <summary>
        /// One 1-2-1 pass along lines of count pixels that lie step bytes apart; the lines start
        /// lineStep bytes apart.
        /// </summary>
        private static void Smooth(byte[] source, byte[] target, int count, int lines, int step, int lineStep)
        {
            for (int line = 0; line < lines; line++)
            {
                for (int i = 0; i < count; i++)
                {
                    int at = line * lineStep + i * step;
                    int before = i > 0 ? at - step : at;
                    int after = i < count - 1 ? at + step : at;
                    for (int channel = 0; channel < 4; channel++)
                        target[at + channel] = (byte)((source[before + channel] + 2 * source[at + channel] + source[after + channel] + 2) / 4);
                }
            }
        }
    }
}
