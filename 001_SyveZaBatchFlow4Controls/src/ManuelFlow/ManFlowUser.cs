/*
 * Holds a user's login together with the name shown for it.
 */
namespace SyveZa.BatchFlow4.Controls.ManuelFlow
{
    public class ManFlowUser
    {
        public string Login { get; set; }
        public string DisplayName { get; set; }
    }
}
