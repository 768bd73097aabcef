/*
 * Event data that carries a user and that user's company settings.
 */
using System;

namespace SyveZa.BatchFlow4.Interface.Controls {
    public class AddUserToCompanyArgs : EventArgs {
        public Syveza.BFOnline.Library.DTO.User user { get; set; }
        public DTO.CompanyUserSetting CompanyUserSetting { get; set; }
    }
}
