/*
 * Plain settings for one Windows shortcut: its name, description, icon and target file, and the
 * folder it is written to.
 */
namespace Syveza.BatchFlow4.Updater
{
      public class ShortCutClass
      {
            public string Name { get; set; }
            public string Description { get; set; }
            public string IconName { get; set; }
            public string TargetFileName { get; set; }
            public string Location { get; set; }

      }
}
