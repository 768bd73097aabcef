/*
 * Groups two numbered enums, ActionTypes and EventTypes, under AdminLogInfo. Both start at 1, so
 * the default value 0 of either enum matches no named member.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class AdminLogInfo
    {
        public enum ActionTypes : int
        {
            User = 1,
            Group = 2,
            PaymentFlowUser = 3,
            UserPermission = 4,
            StepFlow = 5,
        }

        public enum EventTypes : int
        {
            Create = 1,
            Read = 2,
            Update = 3,
            Delete = 4
        }


    }
}
