namespace SyveZa.Batchflow4.Controls.DocumentViewer
{
    /// <summary> Zoom modes </summary>
    public enum ZoomModes
    {
        /// <summary>
        /// No zoom. The document will be scaled to fit to the size of the container.
        /// </summary>
        FitToSize,

        /// <summary>
        /// Document will be scaled so it fits to the control's width
        /// </summary>
        FitToWidth,

        /// <summary>
        /// Document will be scaled so it fits to the control's height
        /// </summary>
        FitToHeight,

        /// <summary>
        /// Zoom the document by an absolute value (in percent).
        /// </summary>
        Zoom,

        /// <summary>
        /// Zoom to some area.
        /// </summary>
        AreaZoom
    }
}
