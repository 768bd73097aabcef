namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// What the client tells the login log about itself.
    /// </summary>
    public class LoginLogRequest
    {
        public string OperatingSystem { get; set; }
        public string ClientVersion { get; set; }
    }
}
