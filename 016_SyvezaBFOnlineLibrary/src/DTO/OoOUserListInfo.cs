/*
 * Pairs a company user with their deputy info and a document count.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class OoOUserListInfo
    {
        public CompanyUser CompanyUser { get; set; }
        public CompanyDeputyInfo DeputyInfo { get; set; }
        public long DocCount { get; set; }
    }
}
