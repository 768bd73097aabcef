/*
 * Links a user to an integer document type and a decimal Amount, under its own Id.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class UserProkura
    {
        public Guid Id { get; set; }
        public Guid UserId { get; set; }
        public int DocumentType { get; set; }
        public decimal Amount { get; set; }
    }
}
