namespace Syveza.BFOnline.Library.DTO
{
    /// <summary>
    /// ON LINE LYBARARY FILE 
    /// </summary>
    public enum FlowToUserMethod
    {
        /// <summary>
        /// Zero is the default, so an unset value means OnlyOneOwner.
        /// </summary>
        OnlyOneOwner = 0,
        Add = 1,
        RemoveMe = 2
    }
}
