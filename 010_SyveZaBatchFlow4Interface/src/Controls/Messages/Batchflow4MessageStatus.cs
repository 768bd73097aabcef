namespace Syveza.BFOnline.Library.Requests
{
    /// <summary>
    /// The status a user's client reports for a message (Message/{id}/UpdateUserStatus/{status}).
    /// </summary>
    public enum Batchflow4MessageStatus
    {
        Shown = 1,
        ClickedReadMore = 2,
        Closed = 3
    }
}
