/*
 * Lets the user pick a zip file in a dialog, reads its bytes and sends them with the file's bare
 * name to the shared session's API client, returning the server's message.
 */
using System.IO;
using System.Windows.Forms;

namespace SyveZa.BatchFlow4.Controls.Pleo
{
    public static class PleoUpload
    {

        /// <summary>
        /// Must be set before an upload, because UploadPleoFile reads its ApiClient.
        /// </summary>
        public static Syveza.Session Ses { get; set; }


        public static string UploadPleoFileWithDialog()
        {
            using (OpenFileDialog openFileDialog = new OpenFileDialog())
            {
                openFileDialog.Filter = "Pleo zipped file(*.zip)|*.zip";
                openFileDialog.FilterIndex = 1;
                openFileDialog.RestoreDirectory = true;

                if (openFileDialog.ShowDialog() == DialogResult.OK)
                    return UploadPleoFile(openFileDialog.FileName);
            }

            // An empty string means the dialog was cancelled and no upload ran.
            return "";
        }



        private static string UploadPleoFile(string filename)
        {
            Cursor.Current = Cursors.WaitCursor;
            var documentData = File.ReadAllBytes(filename);
            // Only the file name goes to the server, so C:\in\march.zip is sent as march.zip.
            var messageFromserver =  Ses.ApiClient.PleoUploadFile(documentData, Path.GetFileName(filename));
            Cursor.Current = Cursors.Default;
            return messageFromserver;

        }
    }
}
