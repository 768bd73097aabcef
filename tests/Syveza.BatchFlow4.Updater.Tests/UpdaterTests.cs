/*
 * Checks the updater's two inputs. AppUpdateXml.Parse picks the update element whose appId matches
 * and reads its fields. AppUpdateDownloadForm fetches a file, checks its MD5 and closes with OK or
 * No. Each test works in its own temporary folder, which Dispose deletes.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace Syveza.BatchFlow4.Updater.Tests
{
    public class UpdaterTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());

        public UpdaterTests() { Directory.CreateDirectory(_dir); }
        public void Dispose() { Directory.Delete(_dir, true); }

        [Fact]
        public void UpdateDescriptionIsReadForTheApplicationItNames()
        {
            var xml = Path.Combine(_dir, "update.xml");
            // Two entries: only BatchFlow4Client has url, fileName and md5; Other has just a
            // version.
            File.WriteAllText(xml, @"<updates>
  <update appId='Other'><version>9.0.0.0</version></update>
  <update appId='BatchFlow4Client'>
    <version>4.2.1.0</version><url>http://127.0.0.1/client.zip</url><fileName>client.zip</fileName>
    <md5>abc</md5><description>Fixes</description><launchArgs>-x</launchArgs><restrictions></restrictions>
  </update>
</updates>");

            var info = AppUpdateXml.Parse(new Uri(xml), "BatchFlow4Client");

            Assert.Equal(new Version(4, 2, 1, 0), info.Version);
            Assert.Equal("client.zip", info.FileName);
            Assert.Equal("abc", info.MD5);
            Assert.Equal("Fixes", info.Description);
            Assert.True(info.IsNewerThen(new Version(4, 2, 0, 9)));
            Assert.False(info.IsNewerThen(new Version(4, 2, 1, 0)));
            // An unknown appId gives null, and so does Other, whose entry has only a version.
            Assert.Null(AppUpdateXml.Parse(new Uri(xml), "Missing"));
            Assert.Null(AppUpdateXml.Parse(new Uri(xml), "Other"));
        }

        [Fact]
        public void DownloadIsAcceptedOnlyWhenItsMd5Matches()
        {
            var file = Path.Combine(_dir, "client.zip");
            File.WriteAllText(file, "abc");

            // The expected hash is the MD5 of the file's text "abc", written in upper case. A
            // match closes the dialog with OK and leaves the download at TempFilePath.
            var good = new AppUpdateDownloadForm(new Uri(file), "900150983CD24FB0D6963F7D28E17F72", null, _dir);
            Assert.Equal(DialogResult.OK, good.ShowDialog());
            Assert.Equal("abc", File.ReadAllText(good.TempFilePath));

            // A hash that does not match the file makes the dialog close with No.
            var bad = new AppUpdateDownloadForm(new Uri(file), "00000000000000000000000000000000", null, _dir);
            Assert.Equal(DialogResult.No, bad.ShowDialog());
        }
    }
}
