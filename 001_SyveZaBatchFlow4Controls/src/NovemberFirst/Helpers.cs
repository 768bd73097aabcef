using System;
using System.Diagnostics;

namespace SyveZa.BatchFlow4.Controls.NovemberFirst
{
    public static class Helpers
    {
        /// <summary>
        /// Opens the address in the default browser. Returns an empty string, or the error that
        /// stopped it.
        /// </summary>
        public static string StartBrowser(string url)
        {
            try
            {
                Process.Start(url);
                return "";
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }
    }
}
