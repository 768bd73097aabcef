using System;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Syveza.BatchFlow4.Updater
{
    /// <summary>
    /// Implemented by the host application so the updater can identify it, read its version and
    /// show dialogs over its window.
    /// </summary>
    public interface IAppUpdatable
    {
        string           ApplicationName { get; } // Name of application being updated
        string           ApplicationID { get; }
        Assembly         ApplicationAssembly { get; } // Used to determine active version
        Icon             ApplicationIcon { get; }
        /// <summary>
        /// Address of the manifest describing available updates.
        /// </summary>
        Uri              UpdateXmlLocation { get; }
        Form             Context { get; }
    }
}
