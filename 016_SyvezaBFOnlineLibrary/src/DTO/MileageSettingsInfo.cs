/*
 * Holds one setting, the DefaultRegNo string, null until set.
 */
namespace Syveza.BFOnline.Library.DTO
{
    public class MileageSettingsInfo
    {
        public string DefaultRegNo { get; set; }
    }
}
