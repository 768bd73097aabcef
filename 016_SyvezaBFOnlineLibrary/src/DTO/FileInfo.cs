namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// A file sent whole: its name and its bytes.
    /// </summary>
    public class FileInfo
    {
        public string FileName { get; set; }
        public byte[] FileData { get; set; }
    }
}
