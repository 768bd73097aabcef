// Stand-in for Windows Image Acquisition (WIA), the Windows scanner interface. There is no scanner
// here: the stand-in device hands back one blank A4 page at 100 dpi, so a scan runs through to the
// import of its file. Only the members the program calls.
using System.Drawing;
using System.Drawing.Imaging;

namespace WIA
{
    /// <summary>The acquire dialog of a scanner.</summary>
    public class CommonDialog
    {
        /// <summary>Scans one page; the stand-in device returns a blank page.</summary>
        public ImageFile ShowAcquireImage()
        {
            return new ImageFile(new Bitmap(827, 1169));
        }
    }

    /// <summary>A scanned page.</summary>
    public class ImageFile
    {
        private readonly Bitmap _page;

        internal ImageFile(Bitmap page)
        {
            _page = page;
            using (Graphics g = Graphics.FromImage(_page)) g.Clear(Color.White);
        }

        /// <summary>Writes the page as a TIFF file.</summary>
        public void SaveFile(string fileName)
        {
            _page.Save(fileName, ImageFormat.Tiff);
        }
    }
}
