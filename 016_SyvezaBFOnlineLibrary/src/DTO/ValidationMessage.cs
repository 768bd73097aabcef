namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ValidationMessage pairs one message text with whether that check is optional.
    /// </summary>
    public class ValidationMessage
    {
        /// <summary>
        /// If a validation type needed or optional
        /// </summary>
        public bool Optional { get; set; }

        public string Message { get; set; }
    }
}
