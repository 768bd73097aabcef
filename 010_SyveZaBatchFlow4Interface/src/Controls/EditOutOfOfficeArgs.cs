/*
 * Event data that carries the user whose out-of-office settings are being edited.
 */
namespace SyveZa.BatchFlow4.Interface.Controls {
    public class EditOutOfOfficeArgs {
        public Syveza.BFOnline.Library.DTO.User user { get; set; }
    }
}
