/*
 * Holds remember-me login state as a flag plus user name and password strings, starting inactive
 * with both strings empty.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class RememberMeInfo
    {
        public RememberMeInfo()
        {
            Active = false;
            UserName = "";
            Password = "";
        }

        public bool Active { get; set; }
        public string UserName { get; set; }
        public string Password { get; set; }
    }
}
