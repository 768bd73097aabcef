/*
 * Holds the result of validating one field: the field name, its value and an error message.
 */
namespace Syveza.BFOnline.Library.DTO.CustomList
{
    public class FieldValidationResult
    {
        /// <summary>
        /// Starts with an empty name and message and a null value.
        /// </summary>
        public FieldValidationResult()
        {
            Name = "";
            Value = null;
            ErrorMessage = "";
        }

        public FieldValidationResult(string name,object value,string errorMessage)
        {
            Name = name;
            Value = value;
            ErrorMessage = errorMessage;
        }

        /// <summary>
        /// Sets ErrorMessage to an empty string rather than null.
        /// </summary>
        public FieldValidationResult(string name, object value)
        {
            Name = name;
            Value = value;
            ErrorMessage = "";
        }

        public string Name { get; set; }
        public object Value { get; set; }
        public string ErrorMessage { get; set; }


    }
}
