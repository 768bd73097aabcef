/// <summary>
/// Delegates for three notifications: a template was chosen, a dialog closes with a flag saying
/// whether to save, and the selected template changed.
/// </summary>
public delegate void AccountingTemplateSelectedEventHandler();

namespace SyveZa.BFOnline.AccountingTemplate
{
    public delegate void CloseEventHandler(bool Save);

    public delegate void SelectedChangedEventHandler(Syveza.Entities.AccountingTemplate item);
}
