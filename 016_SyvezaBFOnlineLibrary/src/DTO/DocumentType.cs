/*
 * Describes one document type by int Id and Name. Label and DefaultListProfile carry
 * [Bindable(false)], marking them as not meant for data binding.
 */
using System.ComponentModel;

namespace Syveza.BFOnline.Library.DTO
{
    public class DocumentType
    {
        public int Id { get; set; }
        public string Name { get; set; }

        [Bindable(false)]
        public string Label { get; set; }

        [Bindable(false)]
        public string DefaultListProfile { get; set; }
        public bool Visible { get; set; }
    }
}
