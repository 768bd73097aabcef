/*
 * Event data holding a company Guid and a template DTO, both set after construction.
 */
using Syveza.BFOnline.Library.DTO;
using System;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    public class TemplateCreatedEventArgs:EventArgs
    {
        public Guid companyId { get; set; }
        public User_Create_Template_DTO CreatedTemplate { get; set; }
    }
}
