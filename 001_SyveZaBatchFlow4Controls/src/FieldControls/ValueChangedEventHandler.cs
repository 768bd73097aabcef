namespace SyveZa.BatchFlow4.Controls.FieldControls
{
    /// <summary>
    /// Raised by CtrlDocumentType with the chosen document type id, or 0 when none is chosen.
    /// </summary>
    public delegate void ValueChangedEventHandler(object sender, int value);
}
