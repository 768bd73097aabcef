/*
 * Declares an empty class whose parameterless constructor does nothing beyond calling the base
 * constructor.
 */
namespace SyveZa.BatchFlow4.EditControls.CboSelectFlow
{
    public class CboSelectFlowPlaceholder
    {
        public CboSelectFlowPlaceholder() : base()
        {
        }
    }
}
