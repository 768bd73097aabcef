using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Tests.Shared;
using DevExpress.XtraGrid.Views.Grid;
using Syveza;
using Xunit;

namespace BFOnline.Creditor.Tests
{
    /// <summary>
    /// Job 7: creditors as 012's main menu opens them (Creditors, Search: the list not in search mode),
    /// against the server stand-in with fresh data.
    /// </summary>
    public class CreditorJobTests : IDisposable
    {
        readonly ServerFixture _server = new ServerFixture();
        readonly Session _session;

        public CreditorJobTests()
        {
            _session = _server.SignIn();
        }

        public void Dispose()
        {
            // Signed out with no language, as the other tests of the assembly find the session.
            _session.Invoices.ClearAllCache();
            _session.Users.CurrentUser = null;
            _session.Translate.Language = "";
            _server.Dispose();
        }

        [Fact]
        public void ACreditorFoundInTheListOpensInItsEditorAndItsEditIsSaved()
        {
            using (var list = new CreditorsForm())
            {
                list.Initialize(false, "");
                list.Show();
                var creds = (CreditorsControl)list.Controls.Find("Creds", true).Single();
                var view = (GridView)typeof(CreditorsControl).GetField("gridView1", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(creds);
                Assert.Equal(4, view.RowCount);
                view.ApplyFindFilter("kontor");
                Assert.Equal("Kontorland A/S", view.GetRowCellValue(Assert.Single(view.GetSelectedRows()), "Name"));

                // Enter opens the editor on the creditor; the user changes the address and saves with Ctrl+S.
                var edited = false;
                var timer = new Timer { Interval = 50 };
                timer.Tick += (s, e) =>
                {
                    var editor = Application.OpenForms.OfType<CreditorForm>().FirstOrDefault(f => f.Modal);
                    if (editor == null) return;
                    timer.Stop();
                    var address = (TextBox)editor.Controls.Find("txtAdr1", true).Single();
                    Assert.Equal("Industrivej 4", address.Text);
                    address.Text = "Industrivej 6";
                    typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(editor, new object[] { new KeyEventArgs(Keys.Control | Keys.S) });
                    edited = !editor.Visible;
                };
                timer.Start();
                typeof(CreditorsControl).GetMethod("gridView1_KeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(creds, new object[] { view, new KeyEventArgs(Keys.Return) });
                timer.Dispose();

                Assert.True(edited);
                Assert.Equal("Industrivej 6", view.GetRowCellValue(view.GetSelectedRows()[0], "Address1"));
                Assert.Equal("Industrivej 6", _session.ApiClient.GetCreditorByNumber("5001").Address1);
            }
        }
    }
}
