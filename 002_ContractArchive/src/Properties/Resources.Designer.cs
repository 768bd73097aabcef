namespace ContractArchive.Properties {
    // The strongly typed resources of ContractArchive: the toolbar images of the menu and the list.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal Resources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("ContractArchive.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }
        
        internal static global::System.Globalization.CultureInfo Culture {
            get { return resourceCulture; }
            set { resourceCulture = value; }
        }
        
        internal static System.Drawing.Bitmap Filter2HS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("Filter2HS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap NewDocumentHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("NewDocumentHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap saveHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("saveHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap Excel24 {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("Excel24", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap PortraitHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("PortraitHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap user {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("user", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap database1 {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("database1", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap ProtectFormHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("ProtectFormHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap ZoomHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("ZoomHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap AddTableHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("AddTableHS", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap graphhs {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("graphhs", resourceCulture))); }
        }
        
        internal static System.Drawing.Bitmap MonthlyViewHS {
            get { return ((System.Drawing.Bitmap)(ResourceManager.GetObject("MonthlyViewHS", resourceCulture))); }
        }
    }
}
