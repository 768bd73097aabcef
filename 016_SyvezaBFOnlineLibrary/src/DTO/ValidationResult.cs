using System.Collections.Generic;

namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// IsValid is set on its own, so it is not derived from whether ValidationMessages is empty;
    /// the list may also be null.
    /// </summary>
    public class ValidationResult
    {
        /// <summary>
        /// To notify the validation response is right
        /// </summary>
        public bool IsValid { get; set; }
        /// <summary>
        /// Tis the list of the validations response to notify a specie of waarning or informaiton
        /// </summary>
        public IList<string> ValidationMessages { get; set; }
    }
}
