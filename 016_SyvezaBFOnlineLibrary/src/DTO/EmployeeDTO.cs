/*
 * Holds one employee with a Guid Id plus separate string EmployeeId, EmployeeNumber and Name.
 */
using System;

namespace Syveza.BFOnline.Library.DTO
{
    public class EmployeeDTO
    {
        public Guid Id { get; set; }
        public string EmployeeId { get; set; }
        public string EmployeeNumber { get; set; }
        public string Name { get; set; }
    }
}
