/*
 * Holds one contract alarm: ids, contract number, vendor details, three dates, and AlarmType,
 * which AlarmItemControl reads as 1 expire, 2 renegotiation, 3 termination.
 */
using System;

namespace ContractArchive
{
    public class ContractAlarmInfo
    {
        public Guid ID { get; set; }
        public int ContractId { get; set; }
        public string ContractNo { get; set; }

        public string VendorNo {get; set;}
        public string VendorName {get; set;}
        public string VendorGroup { get; set; }

        public DateTime Expire { get; set; }
        public DateTime Renegotiation { get; set; }
        public DateTime Terminiation { get; set; }

        public int AlarmType {get; set;}
    }
}
