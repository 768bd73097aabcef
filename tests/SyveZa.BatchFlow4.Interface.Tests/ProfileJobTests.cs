/*
 * Login-window and company-page tests against freshly seeded server data. They cover password
 * rules, the forgotten-password mail, SMS two-factor codes and phone verification, folder counts,
 * quick access through the context menu, keyboard focus after popups and workspaces, language
 * switching, and out-of-office and mileage settings. The helpers here type a login and pump until
 * one of its outcomes shows, read the last code written to the server's sms folder, join a
 * dialog's header and message, and check whether the page is placed to receive shortcut keys. The
 * tests mix handler calls by name with direct session API calls to confirm what was stored.
 */
using Syveza.Tests.Shared;
using DevExpress.XtraEditors;
using SyveZa.BatchFlow4.Interface.Controls;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Syveza.BFOnline.Library.DTO;
using Xunit;
using Microsoft.AspNet.SignalR.Client;
using static Syveza.SharedSession;

namespace SyveZa.BatchFlow4.Interface.Tests
{
    /// <summary>
    /// From the login window: password changes, the forgotten password, SMS two-factor and
    /// the verified phone, the company page's counts, quick access and keys, the own profile's out of
    /// office and mileage, against the server stand-in with fresh seed data.
    /// </summary>
    public partial class StartJobTests
    {
        /// <summary>
        /// Id of the seeded company whose deputy is set and read back in the out-of-office test.
        /// </summary>
        static readonly Guid Nordlys = new Guid("11111111-0000-0000-0000-000000010001");

        /// <summary>
        /// Reads the login window's error label afresh on every access.
        /// </summary>
        string Error => Ui.Get<LabelControl>(_login, "lblErrorText").Text;

        CompanySelectionForm LogIn(string email, string password)
        {
            TypeLogin(email, password);
            // && binds tighter than ||, so the wait ends on any of four outcomes: the page shown
            // with the login hidden, the invalid-login text, a popup, or a forced password change.
            // Page is returned in every case, and callers treat null as a login that did not reach
            // the page.
            PumpUntil(() => Page != null && !_login.Visible || Error == Session.Translate.GetText("INVALID_LOGIN") || _login.Controls.OfType<PopupControl>().Any() || _login.Controls.OfType<ChangePassword>().Any());
            return Page;
        }

        /// <summary>Back to the login window for another user; the page's hub ends first, as at the end of a test.</summary>
        void Leave(CompanySelectionForm page)
        {
            EndHub(page);
            _login.Show();
        }

        /// <summary>The code the stand-in's SMS service last texted to the number.</summary>
        string TextedCode(string phone)
        {
            // Reads the file last in name order among those ending in the number; Last throws if
            // the service wrote none.
            var sms = Directory.GetFiles(Path.Combine(_server.Data, "sms"), "*" + phone + ".txt").OrderBy(f => f).Last();
            // Captures the six digits after "code is"; text without a match gives an empty string.
            return Regex.Match(File.ReadAllText(sms), @"code is (\d{6})").Groups[1].Value;
        }

        /// <summary>
        /// Joins the first dialog's header and message as "header / message", the form the
        /// assertions compare.
        /// </summary>
        static string DialogText(CompanySelectionForm page) =>
            Ui.Get<DevExpress.XtraLayout.SimpleLabelItem>(page.Controls.OfType<DialogControl>().First(), "lblHeader").Text + " / " +
            Ui.Get<DevExpress.XtraLayout.SimpleLabelItem>(page.Controls.OfType<DialogControl>().First(), "lblMessage").Text;

        [Fact]
        public void PasswordChangesKeepTheRulesTheProgramStatesAndTheNewPasswordLogsIn()
        {
            // Cecilie must change her password: a weak one is refused with the rules, a good one is kept.
            LogIn("cecilie@nordlys.example", "Cecilie-2024!");
            // The change-password panel appears because this user must change their password at
            // login.
            var panel = _login.Controls.OfType<ChangePassword>().Single().Controls.OfType<PopupControl>().Single();
            // The three TextEdits are taken by their order as current, new and confirm password.
            var fields = panel.Controls.OfType<TextEdit>().ToList();
            fields[0].Text = "Cecilie-2024!";
            fields[1].Text = fields[2].Text = "nordlys1";
            panel.Controls.OfType<SimpleButton>().Single().PerformClick();
            // The error text gives the general rule, a blank line, then each rule broken; here
            // only the upper-case letter is missing.
            Assert.Equal("8+ characters with upper and lower case and a digit.\r\n\r\nAt least one upper-case letter.\r\n", Ui.Get<Label>(panel, "lblError").Text);
            fields[1].Text = fields[2].Text = "Nordlys-2025x";
            panel.Controls.OfType<SimpleButton>().Single().PerformClick();
            Assert.Equal("Password saved", Error);
            // The old password no longer logs in, so no page comes back.
            Assert.Null(LogIn("cecilie@nordlys.example", "Cecilie-2024!"));
            var page = LogIn("cecilie@nordlys.example", "Nordlys-2025x");

            // The profile's change asks the same rules, then changes the password.
            Call(page, "loadProfileSettingsPage");
            var profile = Ui.Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<ProfileSettings>().Single();
            Ui.Get<TextEdit>(profile, "txtNewPassword").Text = Ui.Get<TextEdit>(profile, "txtConfirmPassword").Text = "NORDLYS-2026";
            // With the current password left empty, that warning comes first, before any rule
            // check of the all-capital new password.
            Call(profile, "btnSavePassword_Click", profile, EventArgs.Empty);
            Assert.Equal("Warning / New password not empty", DialogText(page));
            Ui.Get<TextEdit>(profile, "txtCurrentPassword").Text = "Nordlys-2025x";
            Call(profile, "btnSavePassword_Click", profile, EventArgs.Empty);
            // With the current password filled in, the rule check now reports the missing
            // lower-case letter.
            Assert.Contains("At least one lower-case letter.", DialogText(page));
            Ui.Get<TextEdit>(profile, "txtNewPassword").Text = Ui.Get<TextEdit>(profile, "txtConfirmPassword").Text = "Nordlys-2026y";
            Call(profile, "btnSavePassword_Click", profile, EventArgs.Empty);
            Assert.Equal("Success / Changepwd changed", DialogText(page));
        }

        [Fact]
        public void ForgotPasswordMailsALinkToANewPasswordThatMustBeChangedAtLogin()
        {
            // The handler takes the address as its argument and reports through the login window's
            // error label.
            Call(_login, "ForgotPasswordControl_SendMail", _login, "nobody@nordlys.example");
            Assert.Equal("No user has this e-mail address.", Error);
            Call(_login, "ForgotPasswordControl_SendMail", _login, "bo@nordlys.example");
            Assert.Equal("A link to a new password was sent to your e-mail.", Error);
            // The old password still logs in after the request, so nothing changes until the link
            // is opened.
            Leave(LogIn("bo@nordlys.example", "Bo-2024!"));

            // Single requires exactly one mail, so the unknown address wrote none.
            var mail = File.ReadAllText(Directory.GetFiles(Path.Combine(_server.Data, "mail")).Single());
            string answer;
            // Opening the link is what sets the new password, and the answer names it.
            using (var web = new WebClient()) answer = web.DownloadString(Regex.Match(mail, @"http\S+/resetpassword/\w+").Value);
            LogIn("bo@nordlys.example", Regex.Match(answer, @"password: (\S+)").Groups[1].Value);
            // A password issued this way must be changed at the next login.
            Assert.Single(_login.Controls.OfType<ChangePassword>());
        }

        /// <summary>Types into the open code prompt and presses its Ok, as the user does.</summary>
        void EnterCode(string code)
        {
            Ui.Get<TextEdit>(_login.twoFactorControl, "txtCode").Text = code;
            // verify is non-public, so it is called by name after the code is typed.
            Call(_login.twoFactorControl, "verify");
        }

        [Fact]
        public void TwoFactorAsksForTheTextedCodeAndAnUnverifiedPhoneIsVerifiedFirst()
        {
            LogIn("dan@nordlys.example", "Dan-2024!");
            // The prompt shows only the last two digits of the phone number.
            Assert.Equal("A verification code was sent to the phone number ending in 04.", Ui.Get<Label>(_login.twoFactorControl, "lblMessage").Text);
            // A seven-digit code is reported like any wrong code.
            EnterCode("1234567");
            Assert.Equal("The code does not match.", Ui.Get<Label>(_login.twoFactorControl, "lblError").Text);
            EnterCode(TextedCode("+4520000004"));
            PumpUntil(() => Page != null && !_login.Visible);

            // Eva has no verified phone: she is asked for one, and the code texted to it verifies it.
            Leave(Page);
            LogIn("eva@nordlys.example", "Eva-2024!");
            var phone = _login.Controls.OfType<EditValidatedPhoneControl>().Single();
            // A one-digit number is refused before any code is sent.
            Ui.Get<TextEdit>(phone, "txtPhoneNumber").Text = "7";
            Call(phone, "save");
            Assert.Equal("The phone number is not valid.", Ui.Get<Label>(phone, "lblError").Text);
            Ui.Get<TextEdit>(phone, "txtPhoneNumber").Text = "+4531112233";
            Call(phone, "save");
            EnterCode(TextedCode("+4531112233"));
            PumpUntil(() => Page != null && !_login.Visible);
            // The user store now records the number as the validated phone.
            Assert.Equal("+4531112233", Session.Users.GetByLogin("eva@nordlys.example").ValidatedPhone);
        }

        [Fact]
        public void DocumentCountsFollowTheChosenFoldersAndAContractArchiveIsNotCounted()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            // This company holds a contract archive, so asking for its counts gives a warning
            // instead of the folder dialog.
            Call(page, "CtrlContainer_handleEditActionCountsClicked", page, new CompanyClickedEventArgs() { customerInfo = Company(page, "20001") });
            Assert.Equal("Warning / Documents in a contract archive cannot be counted.", DialogText(page));

            Call(page, "CtrlContainer_handleEditActionCountsClicked", page, new CompanyClickedEventArgs() { customerInfo = Company(page, "10001") });
            var dialog = page.Controls.OfType<SelectDocumentCountControl>().Single();
            var folders = Ui.Get<CheckedListBox>(dialog, "lstFolders");
            // Inbox and All invoices are counted; three more make five, a sixth is refused.
            for (int i = 2; i < 6; i++) folders.SetItemChecked(i, true);
            Assert.False(folders.GetItemChecked(5));
            folders.SetItemChecked(1, false);
            dialog.Controls.OfType<SimpleButton>().First().PerformClick();
            Assert.Empty(page.Controls.OfType<SelectDocumentCountControl>());
            // Sorted by descending SortOrder, the saved actions must be exactly these four.
            Assert.Equal(new[] { "INBOX", "APPROVED", "PAID", "ARCHIVE" }, Company(page, "10001").countActions.OrderByDescending(a => a.SortOrder).Select(a => a.Action));
        }

        [Fact]
        public void QuickAccessIsSetOnTheRowTheMouseOnlyHovers()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            var fjord = Ui.Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<CompaniesContainer>().Single(c => c.companyLists.Any(x => x.Serial == "20001"));
            var list = Ui.Get<ImageListBoxControl>(fjord, "imageListBoxControl1");
            // Mouse enter and a button-less move over row 0 make it the hovered row without
            // selecting it.
            Ui.Raise(list, "OnMouseEnter", EventArgs.Empty);
            var row = list.GetItemRectangle(0);
            Ui.Raise(list, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, row.X + 10, row.Y + 10, 0));
            var menu = Ui.Get<ContextMenuStrip>(fjord, "contextMenuStrip1");
            // A right-click: the control's context menu opens over it.
            var screen = list.PointToScreen(new System.Drawing.Point(row.X + 10, row.Y + 10));
            // The message carries the list's handle as its source and the screen point packed with
            // y in the high 16 bits and x in the low 16 bits. WndProc is protected, so reflection
            // delivers it.
            var message = Message.Create(list.Handle, 0x007B, list.Handle, (IntPtr)((screen.Y << 16) | screen.X));
            typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { message });
            // The menu must have opened for the list, showing the enable item for the hovered row.
            Assert.Same(list, menu.SourceControl);
            var enable = Ui.Get<ToolStripMenuItem>(fjord, "ctxOpenAutomaticallyToolStripMenuItem");
            Assert.True(enable.Visible);
            // The ItemClicked handler is called directly, and the menu is closed afterwards.
            Call(fjord, "contextMenuStrip1_ItemClicked", menu, new ToolStripItemClickedEventArgs(enable));
            menu.Close();
            // Reading the flag back through the API shows it was stored on the server, not only in
            // the UI.
            Assert.True(Session.ApiClient.GetCompanies().Single(c => c.Serial == "20001").QuickAccess);
        }

        /// <summary>Whether Ctrl+F and Ctrl+D act once: a child of the page holds the focus, so the page's KeyDown gets them
        /// (KeyPreview); with the page itself focused its PreviewKeyDown acts too and the filter opens and closes at once.</summary>
        static bool TakesKeys(CompanySelectionForm page)
        {
            // Letting pending messages run first lets focus changes settle before the check.
            Application.DoEvents();
            return page.ContainsFocus && !page.Focused;
        }

        /// <summary>A click on the button: it takes the focus, then acts.</summary>
        static void Press(SimpleButton button)
        {
            // Focus comes before the click, as with a mouse, so anything that moves focus
            // afterwards starts from the button.
            button.Focus();
            button.PerformClick();
        }

        [Fact]
        public void KeysReachTheCompanyPageAfterAPopupABannerADialogAndAWorkspace()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            PumpUntil(() => page.Controls.OfType<PopupMessageControl>().Any() && Banners(page).Any(b => b.Visible));
            // Activating the page gives it the focus the checks below follow.
            page.Activate();
            Press(page.Controls.OfType<PopupMessageControl>().Single().Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<SimpleButton>().Single());
            Assert.True(TakesKeys(page), "after the popup");
            Press(Get<SimpleButton>(Banners(page).Single(), "simpleButton1"));
            Assert.True(TakesKeys(page), "after the banner");
            // Asking for counts on the archive company opens the warning dialog that is closed
            // next.
            Call(page, "CtrlContainer_handleEditActionCountsClicked", page, new CompanyClickedEventArgs() { customerInfo = Company(page, "20001") });
            Press(Get<SimpleButton>(page.Controls.OfType<DialogControl>().Single(), "btnOkModal"));
            Assert.True(TakesKeys(page), "after a dialog");

            Call(page, "CtrlContainer_handleCompanyClicked", page, new CompanyClickedEventArgs() { customerInfo = Company(page, "20001"), viewNameToOpen = "" });
            // The workspace is open and the page connected to the hub for its company.
            Func<bool, bool> connected = company => Ui.Get<HubConnection>(page, "hubConnection") is HubConnection hub
                && hub.State == ConnectionState.Connected && hub.Headers.ContainsKey("Serial") == company;
            // connected(true) needs the hub connected with a Serial header; connected(false) needs
            // it connected without one.
            PumpUntil(() => page.Controls.OfType<ContractArchive.MasterControl>().Any() && connected(true));
            Assert.True(page.Controls.OfType<ContractArchive.MasterControl>().Single().ContainsFocus, "in the workspace");
            // Logging the invoice session out ends the workspace, and focus must return to the
            // page.
            Session.Invoices.Logout();
            Assert.True(TakesKeys(page), "after a workspace");
            // The page connects to the hub again without the company, as after every workspace.
            PumpUntil(() => connected(false));
        }

        [Fact]
        public void KeysReachTheCompanyPageAfterARememberedLogin()
        {
            // Remember me is checked before logging in, and the hub is ended straight after.
            Get<CheckEdit>(_login, "rmbMeChk").Checked = true;
            EndHub(LogIn("anna@nordlys.example", "Anna-2024!"));
            // The next start logs in by itself while its login window is being shown, then hides that window.
            var login = new LoginForm();
            login.Show();
            CompanySelectionForm page = null;
            // The page is read from the login's private _frm field inside the wait condition. The
            // wait also needs the login hidden and the popup shown.
            PumpUntil(() => (page = Get<CompanySelectionForm>(login, "_frm")) != null && !login.Visible && page.Controls.OfType<PopupMessageControl>().Any());
            _pages.Add(page);
            Assert.True(TakesKeys(page), "after the login");
            Press(page.Controls.OfType<PopupMessageControl>().Single().Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<SimpleButton>().Single());
            Assert.True(TakesKeys(page), "after the popup");
            // This test made both windows itself, so it disposes them.
            page.Dispose();
            login.Dispose();
        }

        [Fact]
        public void EachBoxOfACompanyRowDoesItsOwnActionAfterTheListIsDrawnAgain()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            // Finds the row index of the company with serial 10001 in the first container's list.
            var list = Get<ImageListBoxControl>(Containers(page)[0], "imageListBoxControl1");
            int index = Enumerable.Range(0, list.Items.Count).Single(i => ((CustomerInfo)list.GetItem(i)).Serial == "10001");
            // hotButtons pairs each drawn box's rectangle with its context item, and it is read
            // live as drawing adds entries.
            var drawn = Get<List<KeyValuePair<System.Drawing.Rectangle, DevExpress.Utils.ContextItem>>>(list, "hotButtons");
            // After the list was drawn again (as on the way back from a workspace), Nordlys's row is drawn once more and a
            // box is clicked where it was drawn; the plain row click would open the company after its delay.
            Action<string> click = name =>
            {
                // The list is refreshed and the row is then drawn onto an offscreen bitmap. The
                // box chosen is the named entry that did not exist before this draw, so its
                // rectangle is where the box now sits.
                list.Refresh();
                var before = drawn.Select(b => b.Value).ToList();
                using (var image = new System.Drawing.Bitmap(list.Width, list.Height))
                using (var g = System.Drawing.Graphics.FromImage(image))
                    Ui.Raise(list, "OnDrawItem", new DrawItemEventArgs(g, list.Font, list.GetItemRectangle(index), index, DrawItemState.None));
                var box = drawn.Single(b => b.Value.Name == name && !before.Contains(b.Value)).Key;
                // The click lands 2 pixels inside the box.
                Ui.Raise(list, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, box.X + 2, box.Y + 2, 0));
                // A condition that never holds makes the full 500 ms pass, so a delayed row open
                // would happen and show in the assertions.
                PumpUntil(() => false, 500);
            };
            click("editCountsButton");
            var editor = Assert.Single(page.Controls.OfType<SelectDocumentCountControl>());
            // The header names the row's company, so the box acted on the row it was drawn on.
            Assert.Equal("Edit visible folders - Nordlys A/S - Invoices", Get<Label>(editor, "lblHeader").Text);
            Press(editor.Controls.OfType<SimpleButton>().Single(b => b.Text == "Cancel"));
            click("favoriteContextButton");
            // Both companies end up not favourite, and no invoice workspace opened, so the box
            // click did not fall through to the row.
            Assert.False(Company(page, "10001").isFavorite);
            Assert.False(Company(page, "10002").isFavorite);
            Assert.Empty(page.Controls.OfType<Faktura.MasterControl_Invoices>());
        }

        [Fact]
        public void DanishAfterAWorkspaceAndEnglishAgainShowTheirTextsWithoutAnErrorWindow()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            Open(page, "10001");
            // A workspace is opened and then left, so the language change happens after a
            // workspace.
            PumpUntil(() => page.Controls.OfType<Faktura.MasterControl_Invoices>().Any());
            Session.Invoices.Logout();
            var texts = new List<string>();
            // Ui.Dialogs collects the windows shown while the action runs, and none may appear.
            var windows = Ui.Dialogs(() =>
            {
                foreach (var language in new[] { "DK", "UK" })
                {
                    Call(page, "loadProfileSettingsPage");
                    var profile = Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1").Controls.OfType<ProfileSettings>().Single();
                    // The language keys are DK and then UK. After each save the page's buttons are
                    // read, so their texts must change without reopening the page.
                    Get<LookUpEdit>(profile, "lookupLanguage").EditValue = language;
                    Call(profile, "btnSaveChanges_Click", profile, EventArgs.Empty);
                    texts.Add(Get<SimpleButton>(page, "btnCompanies").Text + " / " + Get<SimpleButton>(page, "btnSettings").Text);
                }
            });
            Assert.Empty(windows);
            Assert.Equal(new[] { "Virksomheder / Indstillinger", "Companies / Settings" }, texts);
        }

        [Fact]
        public void OwnOutOfOfficeAndMileageAreKeptAndTheUserListShowsThem()
        {
            var page = LogIn("anna@nordlys.example", "Anna-2024!");
            var panel = Ui.Get<DevExpress.Utils.Layout.TablePanel>(page, "tablePanel1");
            Call(page, "loadProfileSettingsPage");
            var profile = panel.Controls.OfType<ProfileSettings>().Single();
            // Turns out of office on as an interval ending a week from today.
            Ui.Get<ToggleSwitch>(profile, "useOutOfOffice").EditValue = true;
            Ui.Get<RadioGroup>(profile, "radioGroup1").EditValue = "interval";
            Ui.Get<DateEdit>(profile, "dateEdit2").EditValue = DateTime.Today.AddDays(7);
            var deputies = (List<SyveZa.BatchFlow4.Interface.DTO.OutOfOfficeGridInfo>)Ui.Get<BindingSource>(Ui.Get<OutOfOfficeControl>(profile, "outOfOfficeControl1"), "companiesSource").DataSource;
            // The deputy is set in the grid's bound list for the one company only.
            deputies.Single(d => d.CompanyId == Nordlys).DeputyId = new Guid("33333333-0000-0000-0000-000000000002");
            Ui.Get<TextEdit>(profile, "txtCarRegNo").Text = "AB 12 345";
            // A single save stores out of office, deputy and car registration together.
            Call(profile, "btnSaveChanges_Click", profile, EventArgs.Empty);

            // Reopening the profile page reads the saved values back.
            Call(page, "loadProfileSettingsPage");
            profile = panel.Controls.OfType<ProfileSettings>().Single();
            Assert.True(Ui.Get<ToggleSwitch>(profile, "useOutOfOffice").IsOn);
            Assert.Equal(DateTime.Today.AddDays(7), Ui.Get<DateEdit>(profile, "dateEdit2").DateTime);
            Assert.Equal("AB 12 345", Ui.Get<TextEdit>(profile, "txtCarRegNo").Text);
            // The newsletter link setting must be an https address.
            Assert.StartsWith("https://", Session.ApiClient.GetInvoiceConfigurationValueByKey("NEWSLETTER_LINK"));

            Call(page, "loadUsersSettingsPage");
            var users = panel.Controls.OfType<UsersSettings>().Single().users;
            // The user list shows the profile owner's own out of office and the deputy chosen for
            // that company.
            var anna = users.Single(u => u.Login == "anna@nordlys.example").OutOfOfficeInfo;
            Assert.True(anna.Active);
            Assert.Equal(new Guid("33333333-0000-0000-0000-000000000002"), anna.companyDeputies.Single(d => d.CompanyId == Nordlys).DeputyUser);

            // An administrator sets Bo's out of office; the list shows it once reloaded.
            Call(page, "Settings_OpenEditOutOfOfficePopup", page, new EditOutOfOfficeArgs() { user = users.Single(u => u.Login == "bo@nordlys.example") });
            var edit = page.Controls.OfType<EditOutOfOfficeControl>().Single();
            Ui.Get<CheckEdit>(edit, "chkActive").Checked = true;
            Call(edit, "save");
            Call(page, "loadUsersSettingsPage");
            // With no dates given, the reloaded list reports the absence as unlimited.
            Assert.True(panel.Controls.OfType<UsersSettings>().Single().users.Single(u => u.Login == "bo@nordlys.example").OutOfOfficeInfo.Unlimited);
        }
    }
}
