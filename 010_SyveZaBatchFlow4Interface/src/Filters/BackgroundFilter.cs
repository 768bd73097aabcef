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
        /// Blurs the bitmap in place with a 3x3 Gaussian kernel: each pixel becomes the weighted
        /// average of itself (weight 4 * weight), its four neighbours (2 each) and its corners (1
        /// each). A smaller weight blurs more. Edge pixels use the nearest pixel inside the bitmap.
        /// </summary>
        public static void GaussianBlur(Bitmap bitmap, int weight)
        {
            Rectangle rect = new Rectangle(0, 0, bitmap.Width, bitmap.Height);
            BitmapData data = bitmap.LockBits(rect, ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb);
            int[] source = new int[bitmap.Width * bitmap.Height];
            Marshal.Copy(data.Scan0, source, 0, source.Length);
            int[] target = new int[source.Length];
            int centre = 4 * weight;
            int total = centre + 12;

            for (int y = 0; y < bitmap.Height; y++)
            {
                for (int x = 0; x < bitmap.Width; x++)
                {
                    int a = 0, r = 0, g = 0, b = 0;
                    for (int dy = -1; dy <= 1; dy++)
                    {
                        for (int dx = -1; dx <= 1; dx++)
                        {
                            int px = Math.Min(bitmap.Width - 1, Math.Max(0, x + dx));
                            int py = Math.Min(bitmap.Height - 1, Math.Max(0, y + dy));
                            int w = dx == 0 && dy == 0 ? centre : (dx == 0 || dy == 0 ? 2 : 1);
                            int c = source[py * bitmap.Width + px];
                            a += ((c >> 24) & 0xFF) * w;
                            r += ((c >> 16) & 0xFF) * w;
                            g += ((c >> 8) & 0xFF) * w;
                            b += (c & 0xFF) * w;
                        }
                    }
                    target[y * bitmap.Width + x] = (a / total << 24) | (r / total << 16) | (g / total << 8) | (b / total);
                }
            }

            Marshal.Copy(target, 0, data.Scan0, target.Length);
            bitmap.UnlockBits(data);
        }
    }
}
