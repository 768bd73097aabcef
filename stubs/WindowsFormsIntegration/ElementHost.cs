// Stand-in for System.Windows.Forms.Integration.ElementHost from WindowsFormsIntegration, which
// Mono does not have (WPF does not run here). A field of this type must load; nothing hosts WPF
// content, so it is a plain control.
namespace System.Windows.Forms.Integration
{
    public class ElementHost : Control
    {
    }
}
