/*
 * Checks UpdateHelperClass.LocalUpdate, which copies the program's exe into a per-user folder. The
 * first call copies the exe and reports Updated with the target path. A second call on the same
 * folder finds the copy up to date and reports Ok. The nested Program class supplies the built
 * client assembly by walking up from the test's own folder.
 */
using System;
using System.Drawing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

namespace Syveza.BatchFlow4.Updater.Tests
{
    public class MachineTests : IDisposable
    {
        /// <summary>The program as the updater reads it: its own exe, in the folder the build puts it in.</summary>
        private class Program : IAppUpdatable
        {
            public string ApplicationName => "Batchflow4";
            public string ApplicationID => "BatchFlow4Client";
            public Assembly ApplicationAssembly
            {
                get
                {
                    // The search climbs one parent at a time. If no parent holds the folder, dir
                    // ends as null and Path.Combine throws.
                    string dir = Path.GetDirectoryName(typeof(Program).Assembly.Location);
                    while (!Directory.Exists(Path.Combine(dir, "010_SyveZaBatchFlow4Interface"))) dir = Path.GetDirectoryName(dir);
                    return Assembly.LoadFrom(Path.Combine(dir, "010_SyveZaBatchFlow4Interface", "src", "bin", "Debug", "BFOnline.exe"));
                }
            }
            /// <summary>
            /// These members return null; the test relies only on the name, id and assembly.
            /// </summary>
            public Icon ApplicationIcon => null;
            public Uri UpdateXmlLocation => null;
            public Form Context => null;
        }

        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        /// <summary>
        /// The folder is only created by LocalUpdate, so it may not exist when the test ends.
        /// </summary>
        public void Dispose() { if (Directory.Exists(_dir)) Directory.Delete(_dir, true); }

        [Fact]
        public void TheProgramIsCopiedForTheUserOnceAndThenFoundCurrent()
        {
            var first = UpdateHelperClass.LocalUpdate(new Program(), _dir);

            Assert.Equal(ActionResultStatus.Updated, first.Status);
            Assert.Equal(Path.Combine(_dir, "bfonline.exe"), first.Entity);
            Assert.True(File.Exists(Path.Combine(_dir, "BFOnline.exe")));
            // A second call on the already filled folder must report Ok instead of copying again.
            Assert.Equal(ActionResultStatus.Ok, UpdateHelperClass.LocalUpdate(new Program(), _dir).Status);
        }
    }
}
