/*
 * Turns a Windows Forms drop into a list of in-memory files, each with a name, an extension and
 * its bytes. GetFilesFromDragDrop chooses Outlook handling when the drop carries a
 * FileGroupDescriptor and otherwise reads the dropped paths from disk. For Outlook drops, the name
 * in the descriptor decides the route. A .msg name turns every mail in Outlook's current selection
 * into an HTML file. Any other name is treated as one attachment read from the FileContents
 * stream.
 */
using Microsoft.Office.Interop.Outlook;
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;


namespace Syveza.BFOnline.Library
{
    public static class DragDropHandlerClass
    {
        private static List<FileInformationClass> WorkOnOutlookItem(DragEventArgs e)
        {
            // Creates a COM instance from the class ID and casts it to the Outlook Application;
            // the selection comes from its active explorer, not from the drag data in e.
            Microsoft.Office.Interop.Outlook.Application app = (Microsoft.Office.Interop.Outlook.Application)Activator.CreateInstance(Marshal.GetTypeFromCLSID(new Guid("0006F03A-0000-0000-C000-000000000046")));
            Explorer activeExplorer = app.ActiveExplorer();
            Selection currSelection = activeExplorer.Selection;
            List<FileInformationClass> files = new List<FileInformationClass>();
            foreach (var item in currSelection)
            {
                FileInformationClass droppedFile = new FileInformationClass();
                // Each selected item is cast to MailItem, so a selected item of another kind makes
                // the cast throw.
                MailItem mailItem = (MailItem)item;
                // Each mail gets a fresh Guid name ending in .html, so names differ across mails;
                // the content is the mail's HTML body as UTF-8 bytes.
                droppedFile.FileName = Guid.NewGuid().ToString() + ".html";
                droppedFile.FileType = ".html";
                droppedFile.FileData = Encoding.UTF8.GetBytes(mailItem.HTMLBody);
                files.Add(droppedFile);
            }
            return files;
        }

        private static List<FileInformationClass> WorkOnOutlookAttachment(string fileName, DragEventArgs e)
        {
            List<FileInformationClass> files = new List<FileInformationClass>();
            FileInformationClass droppedFile = new FileInformationClass();
            // When no FileContents stream is present, an empty list is returned.
            MemoryStream source = (MemoryStream)e.Data.GetData("FileContents", true);
            if (source != null)
            {
                droppedFile.FileName = fileName;
                droppedFile.FileType = Path.GetExtension(fileName);
                droppedFile.FileData = source.ToArray();
                files.Add(droppedFile);
            }
            else
            {
                files = new List<FileInformationClass>();
            }
            return files;
        }

        private static List<FileInformationClass> DragDropOutlook(DragEventArgs e)
        {
            List<FileInformationClass> files = new List<FileInformationClass>();
            Stream fileNameStream = (Stream)e.Data.GetData("FileGroupDescriptor");
            byte[] Bytes = new byte[512];
            fileNameStream.Read(Bytes, 0, 512);
            var sb = new StringBuilder("");
            // Only the first 512 bytes are read; the bytes from offset 76 up to the first zero
            // byte become the name, one character per byte. For example, bytes spelling report.msg
            // followed by 0 give "report.msg" and take the mail route.
            for (int i = 76; Bytes[i] != 0; i++)
            {
                sb.Append(Convert.ToChar(Bytes[i]));
            }
            fileNameStream.Close();
            if (Path.GetExtension(sb.ToString()) == ".msg")
                files = WorkOnOutlookItem(e);
            else
                files = WorkOnOutlookAttachment(sb.ToString(), e);
            return files;
        }

        private static List<FileInformationClass> DragDropFile(DragEventArgs e)
        {
            List<FileInformationClass> files = new List<FileInformationClass>();
            // Without an Outlook descriptor the drop must carry FileDrop paths. Each file is read
            // whole into memory, and FileType keeps the leading dot, e.g. ".pdf".
            string[] paths = (string[])e.Data.GetData(DataFormats.FileDrop);
            foreach (var filepath in paths)
            {
                FileInformationClass droppedFile = new FileInformationClass();
                droppedFile.FileType = Path.GetExtension(filepath);
                droppedFile.FileName = Path.GetFileName(filepath);
                droppedFile.FileData = File.ReadAllBytes(filepath);
                files.Add(droppedFile);
            }
            return files;
        }


        public static List<FileInformationClass> GetFilesFromDragDrop(DragEventArgs e)
        {
            List<FileInformationClass> files = new List<FileInformationClass>();
            if (e.Data.GetDataPresent("FileGroupDescriptor"))
            {
                files = DragDropOutlook(e);
            }
            else
            {
                files = DragDropFile(e);
            }
            return files;
        }
    }

    public class FileInformationClass
    {
        public string FileType { get; set; }
        public string FileName { get; set; }
        public byte[] FileData { get; set; }
    }

}
