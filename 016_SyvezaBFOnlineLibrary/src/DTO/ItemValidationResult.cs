/*
 * Reports one item's validation: a Guid, an integer DocId, a success flag and an error message.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class ItemValidationResult
    {
        public Guid Id { get; set; }

        public int DocId { get; set; }

        public bool Success { get; set; }

        public string ErrorMessage {get; set;}
    }
}
