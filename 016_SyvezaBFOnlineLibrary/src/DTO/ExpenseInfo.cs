/*
 * Holds one expense record with amount, currency, cost fields, transfer state and a collection of
 * attached files.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    public class ExpenseInfo
    {
        /// <summary>
        /// Sets all three timestamps to the current local time and every string to empty, so a new
        /// expense reads as created, changed and bought now. Id and Owner stay Guid.Empty,
        /// PurchaseAmount 0, DateOfTransfer null and ExpenseFiles null.
        /// </summary>
        public ExpenseInfo()
        {
            Created = DateTime.Now;
            Changed = DateTime.Now;
            DateOfPurchase = DateTime.Now;
            ExpenseNumber = 0;
            Currency = "";
            ExpenseType = 0;
            Description = "";
            Note = "";
            CostCenter = "";
            CostType = "";
            Participants = "";
            Tag = "";
            Transfered = false;
            OwnerName = "";
        }

        public Guid Id { get; set; }
        public int ExpenseNumber { get; set; }
        public Guid Owner { get; set; }
        public string OwnerName { get; set; }
        public DateTime Created { get; set; }
        public DateTime Changed { get; set; }
        public DateTime DateOfPurchase { get; set; }
        public double PurchaseAmount { get; set; }
        public string Currency { get; set; }
        public int ExpenseType { get; set; }
        public string Description { get; set; }
        public string Note { get; set; }
        public string CostCenter { get; set; }
        public string CostType { get; set; }
        public string Participants { get; set; }
        /// <summary>
        /// Nullable, while Transfered is a separate bool; nothing here keeps the two in step.
        /// </summary>
        public DateTime? DateOfTransfer { get; set; }
        public bool Transfered { get; set; }
        public string Tag { get; set; }

        public System.Collections.Generic.ICollection<FileInfo> ExpenseFiles { get; set; }
    }
}
