/*
 * Holds one company user's settings, such as MaxApprove, the Guids NextApprove,
 * NextApproveFlowProfile and RecallProfile, and the currency and vendor values. The login account
 * sits in UserInfo, and DisplayName and Email read through it. Both fall back to an empty string
 * while UserInfo is null. Clone gives a shallow copy.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    public class CompanyUser : ICloneable
    {
        /// <summary>
        /// CompanyUsers.Id
        /// </summary>
        public Guid Id { get; set; }

        /// <summary>
        /// CompanyUsers.Enable
        /// </summary>
        public bool Enabled { get; set; }

        public string UserLogin { get; set; }

        /// <summary>
        /// CompanyUsers.MaxApprove
        /// </summary>
        public int MaxApprove { get; set; }

        /// <summary>
        /// CompanyUsers.NextApproveCompanyUser
        /// </summary>        
        public Guid NextApprove { get; set; }


        /// <summary>
        /// CompanyUsers.NextApproveFlowProfile
        /// </summary>
        public Guid NextApproveFlowProfile { get; set; }

        /// <summary>
        /// CompanyUsers.ServiceUser
        /// </summary>
        public bool ServiceUser { get; set; }

        /// <summary>
        /// CompanyUsers.CurrencyCode
        /// </summary>
        public string CurrencyCode { get; set; }

        public string Description { get; set; }


        /// <summary>
        /// CompanyUser.RecallProfile
        /// </summary>
        public Guid RecallProfile { get; set; }

        /// <summary>
        /// CompanyUsers.VendorNo
        /// </summary>
        public string VendorNo { get; set; }

        /// <summary>
        /// CompanyUsers.PleoUsername
        /// </summary>
        public string PleoUsername { get; set; }

        /// <summary>
        /// CompanyUsers.PleoFlowProfile
        /// </summary>
        public Guid PleoFlowProfile { get; set; }

        /// <summary>
        /// CompanyUsers.UserId
        /// </summary>
        public Guid UserId { get; set; }

        #region READ ONLY
        public string EmployeeId { get; set; }

        public string MatchEmployeeId { get; set; }


        /// <summary>
        /// Returns UserInfo.Name, or an empty string when UserInfo is null. A set UserInfo whose
        /// Name is null still yields null.
        /// </summary>
        public string DisplayName
        {
            get
            {
                if (UserInfo != null)
                    return UserInfo.Name;
                else
                    return "";
            }
        }

        /// <summary>
        /// Uses the same fallback as DisplayName but reads UserInfo.eMail.
        /// </summary>
        public string Email
        {
            get
            {
                if (UserInfo != null)
                    return UserInfo.eMail;
                else
                    return "";
            }
        }

        /// <summary>
        /// DisplayName and Email depend on this being assigned.
        /// </summary>
        public User UserInfo { get; set; }

        /// <summary>
        /// Each read builds a new empty list, so items added to the returned list are lost and the
        /// property always reads as empty.
        /// </summary>
        public List<string> MustAccount  {
            get
            {
                return new List<string>();
            }
         }

        #endregion

        /// <summary>
        /// MemberwiseClone copies each field, so the clone points to the same User instance in
        /// UserInfo, and edits to it show in both objects.
        /// </summary>
        public object Clone()
        {
            return this.MemberwiseClone();
        }
    }

}
