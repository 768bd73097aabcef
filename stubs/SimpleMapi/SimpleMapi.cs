// Stand-in for a Simple MAPI wrapper (MAPI32 on Windows hands the message to the default mail
// program). MAPI32 is not here: the message, with its attachments, is written as an .eml draft in the
// folder the Outlook stand-in uses, where a mail program can open it. Only the members the program calls.
using System.Collections.Generic;
using Microsoft.Office.Interop.Outlook;

namespace Win32Mapi
{
    public class SimpleMapi
    {
        private readonly List<string> _attachments = new List<string>();

        public void Attach(string file) { _attachments.Add(file); }

        /// <summary>Writes the draft; with or without the dialog it is left for the user to send.</summary>
        public bool Send(string to, string subject, bool showDialog)
        {
            var mail = new MailItem { Subject = subject ?? "" };
            if (!string.IsNullOrEmpty(to)) mail.Recipients.Add(to);
            foreach (string file in _attachments) mail.Attachments.Add(file);
            mail.Display();
            return true;
        }
    }
}
