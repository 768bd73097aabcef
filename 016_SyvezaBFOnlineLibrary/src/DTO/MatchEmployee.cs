namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// An employee known to Match, that a user can be linked to (CompanyUser.MatchEmployeeId).
    /// </summary>
    public class MatchEmployee
    {
        public string Id { get; set; }
        public string Name { get; set; }
    }
}
