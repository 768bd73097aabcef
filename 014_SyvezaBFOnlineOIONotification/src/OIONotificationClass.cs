using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Syveza.Entities;
using Syveza.BFOnline.Library.DTO;
using System.Runtime.InteropServices;

namespace Syveza.BFOnline.OIONotification
{
    /// <summary>
    /// OIO type.
    /// </summary>
    public enum OioType
    {
        /// <summary>
        /// OIO type.
        /// </summary>
        OIO = 0,

        /// <summary>
        /// Peppol type.
        /// </summary>
        Pepol = 1
    }

    /// <summary>
    /// Template header.
    /// </summary>
    public class TemplateHeader
    {
        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        /// <value>The identifier.</value>
        public Guid Id { get; set; }

        /// <summary>
        /// Gets or sets the name of the template.
        /// </summary>
        /// <value>The name of the template.</value>
        public string TemplateName { get; set; }

        /// <summary>
        /// Gets or sets the header template.
        /// </summary>
        /// <value>The header template.</value>
        public string HeaderTemplate { get; set; }

        /// <summary>
        /// Gets or sets the line template.
        /// </summary>
        /// <value>The line template.</value>
        public string LineTemplate { get; set; }

        /// <summary>
        /// Gets or sets the bottom template.
        /// </summary>
        /// <value>The bottom template.</value>
        public string BottomTemplate { get; set; }

        /// <summary>
        /// Gets or sets the language.
        /// </summary>
        /// <value>The language.</value>
        public string Language { get; set; }

        /// <summary>
        /// Gets or sets the template lines.
        /// </summary>
        /// <value>The template lines.</value>
        public List<TemplateLine> TemplateLines { get; set; }
    }

    /// <summary>
    /// Template lines.
    /// </summary>
    public class TemplateLine
    {
        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        /// <value>The identifier.</value>
        public Guid Id { get; set; }

        /// <summary>
        /// Gets or sets the header identifier.
        /// </summary>
        /// <value>The header identifier.</value>
        public Guid HeaderId { get; set; }

        /// <summary>
        /// Gets or sets the type of the field.
        /// </summary>
        /// <value>The type of the field.</value>
        public int FieldType { get; set; }

        /// <summary>
        /// Gets or sets the name of the field.
        /// </summary>
        /// <value>The name of the field.</value>
        public string FieldName { get; set; }

        /// <summary>
        /// Gets or sets the value of the field.
        /// </summary>
        /// <value>The value of the field.</value>
        public string FieldValue { get; set; }

        /// <summary>
        /// Gets or sets the type of the field value.
        /// </summary>
        /// <value>The type of the field value.</value>
        public int FieldValueType { get; set; }
    }

    /// <summary>
    /// Mail template info.
    /// </summary>
    public class MailTemplateInfo
    {
        /// <summary>
        /// Gets or sets the identifier.
        /// </summary>
        /// <value>The identifier.</value>
        public Guid Id { get; set; }

        /// <summary>
        /// Gets or sets the subject.
        /// </summary>
        /// <value>The subject.</value>
        public string Subject { get; set; }

        /// <summary>
        /// Gets or sets the body.
        /// </summary>
        /// <value>The body.</value>
        public string Body { get; set; }
    }

    /// <summary>
    /// OIO notification class.
    /// </summary>
    public class OIONotificationClass
    {
        /// <summary>
        /// The session
        /// </summary>
        private Session _session;

        /// <summary>
        /// The Creditors library.
        /// </summary>
        private Creditors _credLib;

        /// <summary>
        /// The creditor.
        /// </summary>
        private CreditorInfo _creditor = null;

        /// <summary>
        /// Creates a new instance of <see cref="OIONotificationClass"/>.
        /// </summary>
        /// <param name="session">Current session.</param>
        public OIONotificationClass(Session session)
        {
            // The session is kept for every later query, and the creditor is looked up once here,
            // so all later checks use the supplier of the invoice that was current when this
            // object was built.
            _session = session;
            _credLib = new Creditors(ref session);
            try
            {
                // Any failure here, such as a missing column or no current row, leaves _creditor
                // null. Every validation then returns false and the mail properties report no mail
                // sent.
                string creditorNo = _session.Invoices.CurrentRow["KreditorNo"].ToString();
                if (creditorNo.Length > 0)
                    _creditor = _credLib.GetByNumber(creditorNo);
            }
            catch (Exception )
            {
                _creditor = null;
            }
        }

        /// <summary>
        /// Checks the OIO vendor.
        /// </summary>
        /// <param name="id">The identifier.</param>
        /// <returns><c>true</c> if the vendor supports OIO, <c>false</c> otherwise.</returns>
        private bool checkOIOVendor(string id, OioType oioType)
        {
            var parameters = new List<QueryParameter>();
            parameters.Add(new QueryParameter("@id", DbType.String, id));
            parameters.Add(new QueryParameter("@oiotype", DbType.Int16, (int)oioType));

            // The vendor lookup runs through ExecuteServerSp, while the document checks use
            // ExecuteSp. Supplier capability is therefore read from a different store than the
            // invoice's own state.
            DataSet ds = _session.Invoices.ExecuteServerSp("p_OioNotification_VendorCanSend_GetV2", parameters);
            if ((ds != null) && (ds.Tables.Count > 0) && (ds.Tables[0].Rows.Count > 0))
            {
                DataRow dr = ds.Tables[0].Rows[0];
                int vendorCount = Convert.ToInt32(dr["VendorCount"]);
                // Any positive VendorCount counts as capable. A missing result set or zero rows is
                // treated the same as a count of 0.
                if (vendorCount > 0)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Checks the OIO vendor.
        /// </summary>
        /// <param name="id">The identifier.</param>
        /// <returns><c>true</c> if the vendor supports OIO, <c>false</c> otherwise.</returns>
        private bool checkOIOVendor(string id)
        {
            // The overload without a type always asks about OIO, never Peppol.
            return checkOIOVendor(id, OioType.OIO);
        }

        /// <summary>
        /// Checks if the creditor supports the given type.
        /// </summary>
        /// <returns><c>true</c> if the creditor supports the given type and <c>false</c> otherwise.</returns>
        private bool CreditorCanSendPepol(OioType oioType)
        {
            if (_creditor != null)
            {
                // The CVR number is preferred as the lookup key. The creditor number is used only
                // when the CVR is empty.
                if (_creditor.CVR.Length > 0)
                    return checkOIOVendor(_creditor.CVR, oioType);
                else
                    return checkOIOVendor(_creditor.CreditorNumber, oioType);
            }
            else
                return false;
        }

        /// <summary>
        /// Documents the is Peppol.
        /// </summary>
        /// <returns><c>true</c>if the document is Peppol, <c>false</c> otherwise.</returns>
        private bool DocumentIsPepol()
        {
            var parameters = new List<QueryParameter>();
            parameters.Add(new QueryParameter("@id", DbType.Guid, _session.Invoices.CurrentRowId));

            DataSet ds = _session.Invoices.ExecuteSp("p_OioNotification_DocumentIsPepol_Get", parameters);
            if ((ds != null) && (ds.Tables.Count > 0) && (ds.Tables[0].Rows.Count > 0))
            {
                DataRow dr = ds.Tables[0].Rows[0];
                // A positive DocCount means the current invoice already arrived as Peppol, so
                // there is no reason to ask the supplier to switch.
                int docCount = Convert.ToInt32(dr["DocCount"]);
                if (docCount > 0)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Checks if the creditor supports OIO.
        /// </summary>
        /// <returns><c>true</c> if the creditor supports OIO and <c>false</c> otherwise.</returns>
        private bool CreditorCanSendOIO()
        {
            if (_creditor != null)
            {
                if (_creditor.CVR.Length > 0)
                    return checkOIOVendor(_creditor.CVR);
                else
                    return checkOIOVendor(_creditor.CreditorNumber);
            }
            else
                return false;
        }

        /// <summary>
        /// Documents the is OIO.
        /// </summary>
        /// <returns><c>true</c>if the document supports OIO, <c>false</c> otherwise.</returns>
        private bool DocumentIsOIO()
        {
            var parameters = new List<QueryParameter>();
            parameters.Add(new QueryParameter("@id", DbType.Guid, _session.Invoices.CurrentRowId));

            DataSet ds = _session.Invoices.ExecuteSp("p_OioNotification_DocumentIsOIO_Get", parameters);
            if ((ds != null) && (ds.Tables.Count > 0) && (ds.Tables[0].Rows.Count > 0))
            {
                DataRow dr = ds.Tables[0].Rows[0];
                // This mirrors DocumentIsPepol, but uses the OIO procedure and the current invoice
                // id.
                int docCount = Convert.ToInt32(dr["DocCount"]);
                if (docCount > 0)
                    return true;
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Validates the OIO notification.
        /// </summary>
        /// <returns></returns>
        public bool ValidateOIONotification()
        {
            // Either Execute or Read on the OIONotification permission is enough to offer the
            // notification.
            if ((_session.AccessControl.Permissions.GetPermission("OIONotification").Execute) ||
                (_session.AccessControl.Permissions.GetPermission("OIONotification").Read))
            {
                // A notification is offered only when the document is not already OIO and the
                // supplier can send OIO. Both conditions must hold.
                if (DocumentIsOIO() == false)
                    if (CreditorCanSendOIO())
                        return true;
                    else
                        return false;
                else
                    return false;
            }
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Validates the pepol notification.
        /// </summary>
        /// <returns><c>true</c> if the notification is valid, <c>false</c> otherwise.</returns>
        public bool ValidatePepolNotification()
        {
            if ((_session.AccessControl.Permissions.GetPermission("OIONotification").Execute) ||
                (_session.AccessControl.Permissions.GetPermission("OIONotification").Read))
            {
                // Peppol follows the same rule as OIO, and the same OIONotification permission
                // controls it.
                if (DocumentIsPepol() == false)
                    if (CreditorCanSendPepol(OioType.Pepol))
                        return true;
                    else
                        return false;
                else
                    return false;
            }
            else
            {
                return false;
            }
        }

        private string replaceString(string text, string find, string replaceWith)
        {
            // The find text is used as a regular expression and matched case-insensitively. For
            // example, "##customerean" and "##CustomerEan" are both replaced.
            return System.Text.RegularExpressions.Regex.Replace(text, find, replaceWith, System.Text.RegularExpressions.RegexOptions.IgnoreCase);
        }

        private string getFieldValue(string fieldName)
        {
            try
            {
                // Unknown columns are left visible in the output as "!Name!" instead of failing.
                // For example, "#Foo#" with no Foo column becomes "!Foo!".
                return _session.Invoices.CurrentRow[fieldName].ToString();
            }
            catch
            {
                return "!" + fieldName + "!";
            }
        }

        private string buildStringFromTemplate(string templateString)
        {
            // ##CustomerEan is replaced before the #...# scan. If it were left in place, its two
            // leading hashes would pair with other hashes and produce wrong field names.
            string outStr = replaceString(templateString, "##CustomerEan", _session.Invoices.CurrentDatabase.CustomerEAN);
            string regularExpr = @"#([^#]*)#";
            // The matches are collected once, before any replacement is made. Each replacement
            // substitutes every occurrence of its token, so a repeated token such as "#InvoiceNo#"
            // twice is filled on the first pass, and the later match changes nothing.
            System.Text.RegularExpressions.MatchCollection mc = System.Text.RegularExpressions.Regex.Matches(outStr, regularExpr);
            foreach (System.Text.RegularExpressions.Match m in mc)
            {
                // Group 0 is the whole token including its hashes, and group 1 is the column name
                // between them. For example, "No. #InvoiceNo#" becomes "No. 1234" when InvoiceNo
                // holds 1234.
                outStr = replaceString(outStr, m.Groups[0].ToString(), getFieldValue(m.Groups[1].ToString()));
            }
            return outStr;
        }

        /// <summary>
        /// Marks that the creditor has recieved a mail.
        /// </summary>
        /// <returns><c>true</c> if the creditor has been marked, <c>false</c> otherwise.</returns>
        private bool mailSend_Creditor_Mark()
        {
            try
            {
                var parameters = new List<QueryParameter>();
                // The database stored procedure sets the creditor's sent mark. Any failure here,
                // including a null creditor, is reported only as false.
                parameters.Add(new QueryParameter("@id", DbType.Guid, _creditor.id));

                DataSet ds = _session.Invoices.ExecuteSp("p_OioNotification_CreditorMailSend_Set", parameters);
                return true;
            }
            catch (Exception)
            {
                return false;
            }

        }

        /// <summary>
        /// Marks the mail has been sent.
        /// </summary>
        /// <returns><c>true</c> if the mail has been marked, <c>false</c> otherwise.</returns>
        private bool mailSend_Mark()
        {
            // The result of the creditor mark is ignored. The history event is always written and
            // the method always returns true.
            mailSend_Creditor_Mark();
            _session.Flow.AddHistoryEvent(_session.Invoices.CurrentRowId, HistoryEvent.System,
                SharedSession.Session.Translate.GetText("OIONOTIFY_MAILSEND"), _session.Users.CurrentUser.UserLogin);
            return true;
        }

        /// <summary>
        /// Gets a value indicating whether [mail allready send].
        /// </summary>
        /// <value><c>true</c> if [mail allready send]; otherwise, <c>false</c>.</value>
        public bool MailAllreadySend
        {
            get
            {
                // DateTime.MinValue is the marker for a creditor that has never been sent a
                // notification.
                if (_creditor != null && _creditor.OIONotificationSend != DateTime.MinValue)
                {
                    return true;
                }
                else
                    return false;
            }
        }

        /// <summary>
        /// Gets the last time mail send.
        /// </summary>
        /// <value>The last time mail send.</value>
        public DateTime LastTimeMailSend
        {
            get
            {
                // Without a creditor this returns DateTime.MinValue, which is the same value as
                // for a creditor that has never been mailed.
                if (_creditor != null)
                    return _creditor.OIONotificationSend;
                else
                    return DateTime.MinValue;
            }
        }

        /// <summary>
        /// Sends the mail.
        /// </summary>
        /// <returns><c>true</c>, if the mail was sent, <c>false</c> otherwise.</returns>
        public bool SendMail()
        {
            return SendMail(OioType.OIO);
        }

        /// <summary>
        /// Sends the mail.
        /// </summary>
        /// <returns><c>true</c>, if the mail was sent, <c>false</c> otherwise.</returns>
        public bool SendMail(OioType oioType)
        {
            try
            {
                // This uses the desktop Outlook client through COM interop, so Outlook must be
                // installed on the machine running this code.
                Microsoft.Office.Interop.Outlook.Application outlookApp = new Microsoft.Office.Interop.Outlook.Application();
                Microsoft.Office.Interop.Outlook.MailItem newMail = outlookApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem) as Microsoft.Office.Interop.Outlook.MailItem;
                // The result of GetMailTemplate is not used when building the mail. The subject
                // and body come from the named template header below.
                MailTemplateInfo template = GetMailTemplate();

                TemplateHeader templateHeader = null;
                // Any unrecognised type falls back to the OIO template.
                switch (oioType)
                {
                    case OioType.OIO:
                        templateHeader = GetTemplate("OioNotifyMail");
                        break;
                    case OioType.Pepol:
                        templateHeader = GetTemplate("PepolNotifyMail");
                        break;
                    default:
                        templateHeader = GetTemplate("OioNotifyMail");
                        break;
                }

                // The subject is built from the LineTemplate field, and the body is built from the
                // HeaderTemplate field.
                newMail.Subject = buildStringFromTemplate(templateHeader.LineTemplate);
                // Activating the inspector before reading HTMLBody lets Outlook insert the user's
                // default signature into the body first.
                newMail.GetInspector.Activate();
                string bodyString = newMail.HTMLBody;

                // The filled template is placed in front of the existing body, so the signature
                // stays below the generated text.
                newMail.HTMLBody = buildStringFromTemplate(templateHeader.HeaderTemplate) + bodyString;
                // The contact address and the invoice address are each added only when they are
                // non-empty. If both are set, both receive the mail.
                if (_creditor.ContactEmail.Length > 0)
                    newMail.Recipients.Add(_creditor.ContactEmail);

                if (_creditor.InvoiceEmail.Length > 0)
                    newMail.Recipients.Add(_creditor.InvoiceEmail);

                // Recipients are resolved against the address book before the draft is shown.
                newMail.Recipients.ResolveAll();

                // Display only opens the draft for the user. The mail is marked as sent at this
                // point, whether or not the user actually sends it.
                newMail.Display();
                mailSend_Mark();
                return true;
            }
            catch (Exception)
            {
                // Any failure along the way returns false, including a missing template, a missing
                // creditor or Outlook being unavailable. In that case nothing is marked.
                return false;
            }
        }

        /// <summary>
        /// Gets the GUID from string.
        /// </summary>
        /// <param name="id">The identifier.</param>
        /// <returns>Converted GUID.</returns>
        private Guid getGuidFromString(string id)
        {
            try
            {
                // A value that cannot be parsed yields Guid.Empty instead of an exception.
                return new Guid(id);
            }
            catch
            {
                return Guid.Empty;
            }
        }

        /// <summary>
        /// Gets the template header from ds.
        /// </summary>
        /// <param name="ds">The ds.</param>
        /// <returns>The template header.</returns>
        private TemplateHeader getTemplateHeaderFromDS(DataSet ds)
        {
            try
            {
                TemplateHeader th = new TemplateHeader();
                // Only the first row is read, so the header is expected to be unique by name. An
                // empty or missing table makes this return null.
                DataRow dr = ds.Tables[0].Rows[0];
                th.Id = getGuidFromString(dr["id"].ToString());
                th.HeaderTemplate = dr["TemplateHeader"].ToString();
                th.LineTemplate = dr["TemplateLine"].ToString();
                th.BottomTemplate = dr["TemplateBottom"].ToString();
                th.Language = dr["TemplateLanguage"].ToString();
                return th;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Gets the template lines from ds.
        /// </summary>
        /// <param name="ds">The ds.</param>
        /// <returns>The list of template lines.</returns>
        private List<TemplateLine> getTemplateLinesFromDS(DataSet ds)
        {
            List<TemplateLine> tll = new List<TemplateLine>();
            foreach (DataRow dr in ds.Tables[0].Rows)
            {
                TemplateLine tl = new TemplateLine();
                tl.Id = getGuidFromString(dr["id"].ToString());
                tl.HeaderId = getGuidFromString(dr["headerid"].ToString());
                // Convert.ToInt32 throws on DBNull, and this method does not catch that exception.
                tl.FieldType = Convert.ToInt32(dr["FieldType"]);
                tl.FieldName = dr["FieldName"].ToString();
                tl.FieldValue = dr["FieldValue"].ToString();
                tl.FieldValueType = Convert.ToInt32(dr["FieldValueType"]);

                tll.Add(tl);
            }
            return tll;
        }

        /// <summary>
        /// Gets the template.
        /// </summary>
        /// <returns>The template.</returns>
        /// <param name="name">The name.</param>
        private TemplateHeader GetTemplate(string name)
        {
            TemplateHeader th = null;

            var parameters = new List<QueryParameter>();
            parameters.Add(new QueryParameter("@name", DbType.String, name));
            // The local database is tried first, and the server is consulted only when no local
            // header row exists by that name.
            DataSet ds = _session.Invoices.ExecuteSp("p_Templates_GetConfigHeaderByName", parameters);
            if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
            {
                ds = _session.Invoices.ExecuteServerSp("p_Templates_GetConfigHeaderByName", parameters);
                if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
                {
                    return null;
                }
                else
                {
                    // A header found on the server with no lines is still returned, with an empty
                    // TemplateLines list.
                    th = getTemplateHeaderFromDS(ds);
                    if (th != null)
                    {
                        parameters = new List<QueryParameter>();
                        parameters.Add(new QueryParameter("@id", DbType.Guid, th.Id));
                        // The lines are read from the server, where the header was found.
                        ds = _session.Invoices.ExecuteServerSp("p_Templates_GetConfigLines", parameters);
                        if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
                        {
                            th.TemplateLines = new List<TemplateLine>();
                        }
                        else
                            th.TemplateLines = getTemplateLinesFromDS(ds);
                    }
                    else
                        return null;
                }
            }
            else
            {
                th = getTemplateHeaderFromDS(ds);
                if (th != null)
                {
                    parameters = new List<QueryParameter>();
                    parameters.Add(new QueryParameter("@id", DbType.Guid, th.Id));
                    ds = _session.Invoices.ExecuteSp("p_Templates_GetConfigLines", parameters);
                    if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
                        ds = _session.Invoices.ExecuteServerSp("p_Templates_GetConfigLines", parameters);
                    // A header found locally whose lines cannot be found locally or on the server
                    // yields null. This differs from the server branch above, which returns the
                    // header with an empty line list.
                    if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
                    {
                        return null;
                    }
                    th.TemplateLines = getTemplateLinesFromDS(ds);
                }
                else
                    return null;
            }

            return th;
        }

        /// <summary>
        /// Gets the mail template.
        /// </summary>
        /// <returns>The mail template.</returns>
        private MailTemplateInfo GetMailTemplate()
        {
            List<QueryParameter> parameters = new List<QueryParameter>();
            MailTemplateInfo mti = new MailTemplateInfo();
            DataSet ds = _session.Invoices.ExecuteSp("p_OioNotification_MailTemplate_Get", parameters);
            // The local database is tried first, then the server. Only the first row is used. If
            // neither source returns rows, the result is null.
            if ((ds == null) || (ds.Tables.Count == 0) || (ds.Tables[0].Rows.Count == 0))
                ds = _session.Invoices.ExecuteServerSp("p_OioNotification_MailTemplate_Get", parameters);

            if ((ds != null) && (ds.Tables.Count != 0) && (ds.Tables[0].Rows.Count != 0))
            {
                DataRow dr = ds.Tables[0].Rows[0];
                mti.Id = getGuidFromString(dr["id"].ToString());
                mti.Subject = dr["Subject"].ToString();
                mti.Body = dr["Body"].ToString();
                return mti;
            }
            else
                return null;
        }
    }
}
