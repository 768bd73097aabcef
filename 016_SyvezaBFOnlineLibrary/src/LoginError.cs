/*
 * Hold a login failure reply: a header, plus an error with its code, description and phone number.
 */
namespace Syveza.BFOnline.Library
{
    public class LoginErrorResponse
    {
        public string header { get; set; }
        public LoginError error { get; set; }
    }

    public class LoginError
    {
        public string error { get; set; }
        public string error_description { get; set; }
        public string phone_number { get; set; }

    }
}
