/*
 * Each instance, once constructed, registers the assembly holding BatchFlowSkin with DevExpress's
 * default skin manager.
 */
using DevExpress.UserSkins;
using System.ComponentModel;

namespace SyveZa.BatchFlow4.Interface
{
    public class SkinRegistration : Component
    {
        public SkinRegistration()
        {
            DevExpress.Skins.SkinManager.Default.RegisterAssembly(typeof(DevExpress.UserSkins.BatchFlowSkin).Assembly);
        }
    }
}
