// Stand-in for Microsoft.Office.Interop.Outlook. Outlook is a host program and is not rebuilt here:
// a mail that the program would show in Outlook is written as an .eml file in the Outlook folder of the
// user's personal folder (~/Outlook under Mono), where a mail program can open it. Only the members the program calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0 }

    public class Application
    {
        public object CreateItem(OlItemType itemType) { return new MailItem(); }

        /// <summary>No Outlook window runs here, so its explorer has an empty selection.</summary>
        public Explorer ActiveExplorer() { return new Explorer(); }
    }

    public class Explorer
    {
        public Selection Selection { get; } = new Selection();
    }

    public class Selection : IEnumerable
    {
        private readonly List<object> _items = new List<object>();
        public IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
    }

    public class Inspector
    {
        public void Activate() { }
    }

    public class Recipients : List<string>
    {
        public new string Add(string address) { base.Add(address); return address; }
        public bool ResolveAll() { return true; }
    }

    public class Attachments : List<string>
    {
        public new string Add(object source) { base.Add(Convert.ToString(source)); return Convert.ToString(source); }
    }

    public class MailItem
    {
        public string Subject { get; set; } = "";
        public string HTMLBody { get; set; } = "";
        public Recipients Recipients { get; } = new Recipients();
        public Attachments Attachments { get; } = new Attachments();
        public Inspector GetInspector { get; } = new Inspector();

        /// <summary>The folder the drafts go to.</summary>
        public static string DraftFolder
        {
            get { return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Outlook"); }
        }

        /// <summary>Writes the draft as a MIME message, with the attachments, and returns nothing, as Outlook does.</summary>
        public void Display()
        {
            Directory.CreateDirectory(DraftFolder);
            string boundary = "part-" + Guid.NewGuid().ToString("N");
            var mail = new StringBuilder();
            mail.Append("To: ").Append(string.Join(", ", Recipients)).Append("\r\n");
            mail.Append("Subject: ").Append(Subject).Append("\r\n");
            mail.Append("X-Unsent: 1\r\nMIME-Version: 1.0\r\n");
            mail.Append("Content-Type: multipart/mixed; boundary=\"").Append(boundary).Append("\"\r\n\r\n");
            mail.Append("--").Append(boundary).Append("\r\nContent-Type: text/html; charset=utf-8\r\n\r\n").Append(HTMLBody).Append("\r\n");
            foreach (string file in Attachments)
            {
                mail.Append("--").Append(boundary).Append("\r\nContent-Type: application/octet-stream; name=\"").Append(Path.GetFileName(file)).Append("\"\r\n");
                mail.Append("Content-Transfer-Encoding: base64\r\nContent-Disposition: attachment; filename=\"").Append(Path.GetFileName(file)).Append("\"\r\n\r\n");
                mail.Append(Convert.ToBase64String(File.ReadAllBytes(file), Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            }
            mail.Append("--").Append(boundary).Append("--\r\n");
            File.WriteAllText(Path.Combine(DraftFolder, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + ".eml"), mail.ToString());
        }
    }
}
