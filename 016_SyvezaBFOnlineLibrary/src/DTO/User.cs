using System;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// User holds the login record and its per-login settings, as opposed to the per-company
    /// CompanyUser data.
    /// </summary>
    public class User
    {
        /// <summary>
        /// Gets or sets
        /// LoginId.Login
        /// LoginId.Id
        /// </summary>
        public Guid Id { get; set; }
        /// <summary>
        /// Login is the name the user signs in with, kept apart from the display Name.
        /// </summary>
        public string Login { get; set; }

        /// <summary>
        /// LoginId.Password
        /// </summary>
        public string Password { get; set; }

        /// <summary>
        /// LoginId.Name
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// LoginId.Enabled
        /// </summary>
        public bool Enabled { get; set; }

        /// <summary>
        /// LoginId.LanguageKey
        /// </summary>
        public string LanguageKey { get; set; }

        /// <summary>
        /// Email to use if getting a notification during out of office
        /// LoginId.eMail
        /// </summary>
        public string eMail { get; set; }

        /// <summary>
        ///  Phone number to use if getting a notification in out of office 
        /// LoginId.Phone
        /// </summary>
        public string Phone { get; set; }

        /// <summary>
        /// To validate the phone, so the USER can recive notifications by SMS - LoginId.ValidatedPhone
        /// </summary>
        public string ValidatedPhone { get; set; }

        /// <summary>
        /// If the user can login  - LoginId.ServiceUser
        /// </summary>
        public bool ServiceUser { get; set; }

        /// <summary>
        /// Description or note about the USER  -LoginId.Description
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Lets the USER change his password, this field is auto manage by the system after la login
        /// </summary>
        public bool ChangePassword { get; set; }

        /// <summary>
        /// Active Directory Account in the system  -LoginId.Ad
        /// </summary>
        public string Ad { get; set; }

        /// <summary>
        /// If the user is on a auto email message  -OutOfOfficeInfo
        /// </summary>
        public OutOfOfficeInfo OutOfOfficeInfo { get; set; }

        /// <summary>
        /// To notificate or not, bu default true  -LoginId.MailNotifications
        /// </summary>
        public bool MailNotifications { get; set; }

        /// <summary>
        /// If the USER can impersonate -just for adminstration
        /// </summary>
        public bool CanImpersonate { get; set; }

    }
}
