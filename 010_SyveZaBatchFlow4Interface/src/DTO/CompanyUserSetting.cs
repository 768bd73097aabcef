using System;

namespace SyveZa.BatchFlow4.Interface.DTO
{
    /// <summary>
    /// One company an administrator manages, marked with whether the shown user is a member of it.
    /// </summary>
    public class CompanyUserSetting
    {
        public Guid Id { get; set; }
        public string CompanyName { get; set; }
        public string SerialNumber { get; set; }
        public bool IsMemberOf { get; set; }
    }
}
