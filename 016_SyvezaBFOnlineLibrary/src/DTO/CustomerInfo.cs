/*
 * Holds one customer entry with identity, display and connection strings, its DatabaseType, a
 * MissingPaymentInfo and a list of UserFolderCountAction. Number (a long) and Id (a Guid) are two
 * separate identifiers. countActions and MissingPayInfo stay null until assigned.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    public class CustomerInfo
    {
        public Guid Id { get; set; }
        public long Number { get; set; }
        public string Name { get; set; }
        public string Serial { get; set; }
        public bool Active { get; set; }
        public string DisplayName { get; set; }
        public string CvrNumber { get; set; }
        public string MobileHostName { get; set; }
        public string WebApiUrl { get; set; }
        public string EAN { get; set; }
        public bool isFavorite { get; set; }
        public bool QuickAccess { get; set; }
        public DatabaseType DbType { get; set; }
        public MissingPaymentInfo MissingPayInfo { get; set; }

        public List<UserFolderCountAction> countActions { get; set; }
    }
}
