/*
 * Describes a step flow profile and the users in it. FlowProfileUser pairs a user id and a User
 * object with a FlowIndex.
 */
using System;
using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    public class FlowProfile
    {
        /// <summary>
        /// Fills every property so a new profile is inactive, visible and of type StepFlow, with
        /// zero counts and empty Guids and strings. Users starts as an empty list that can be added
        /// to without a null check.
        /// </summary>
        public FlowProfile()
        {
            this.Id = Guid.Empty;
            this.Name = "";
            this.Active = false;
            this.Description = "";
            this.FlowType = StepFlowProfileType.StepFlow;
            this.FinalApproveCount = 0;
            this.RejectCount = 0;
            this.MinFlowCount = 0;
            this.TemplateFlowId = Guid.Empty;
            this.GroupName = "";
            this.Users = new List<FlowProfileUser>();
            this.Visible = true;
        }

        public Guid Id { get; set; }
        public string Name { get; set; }
        public bool Active { get; set; }
        public string Description { get; set; }
        public StepFlowProfileType FlowType { get; set; }
        public int FinalApproveCount { get; set; }
        public int RejectCount { get; set; }
        public int MinFlowCount { get; set; }
        public Guid TemplateFlowId { get; set; }
        public string GroupName { get; set; }
        public bool Visible { get; set; }
        public List<FlowProfileUser> Users { get; set; }
    }

    public class FlowProfileUser
    {
        /// <summary>
        /// UserId and FlowUser are set separately; nothing here keeps them matching.
        /// </summary>
        public Guid UserId { get; set; }
        public User FlowUser { get; set; }
        public int FlowIndex { get; set; }
    }
}
