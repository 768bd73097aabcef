// Stand-in for the Windows Script Host COM class WshShell (WScript.Shell), which makes .lnk shortcuts.
// No .lnk can be made here: Save writes a small text file at the shortcut's path, naming the target,
// icon and description. It sits beside IWshShortcut because its shortcut implements that interface.
using System.IO;

namespace IWshRuntimeLibrary
{
    public class WshShell
    {
        public object CreateShortcut(string pathLink)
        {
            return new WshShortcut(pathLink);
        }

        private class WshShortcut : IWshShortcut
        {
            public WshShortcut(string fullName) { FullName = fullName; }

            public string FullName { get; private set; }
            public string Description { get; set; }
            public string IconLocation { get; set; }
            public string TargetPath { get; set; }

            public void Save()
            {
                File.WriteAllText(FullName, "[Shortcut]\nTarget=" + TargetPath + "\nIcon=" + IconLocation + "\nDescription=" + Description + "\n");
            }
        }
    }
}
