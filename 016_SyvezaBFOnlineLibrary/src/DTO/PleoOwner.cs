/*
 * PleoOwner links a user and name to a flow profile; PleoOwnerSaveResult reports whether a save
 * worked and the owner's name.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class PleoOwner
    {
        public Guid UserId { get; set; }
        public string Name { get; set; }
        public Guid FlowProfileId { get; set; }
    }

    public class PleoOwnerSaveResult
    {
        public bool saved { get; set; }
        public string ownerName { get; set; }
    }
}
