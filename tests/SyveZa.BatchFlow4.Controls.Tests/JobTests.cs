/*
 * Checks three dialogs through private fields read by reflection: frmExport's orientation group
 * follows the fields check box, FrmFlowToUser's OK button closes the form only once a user is
 * chosen and then reports the login and flow type, and CreateTemplate's enableOnlyPublic forces a
 * template to be public while keeping its other settings.
 */
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Syveza.BFOnline.Library.DTO.CustomList;
using SyveZa.BatchFlow4.Controls.CustomListTemplate.Controls;
using SyveZa.BatchFlow4.Controls.Export;
using SyveZa.BatchFlow4.Controls.Flow;
using Xunit;

namespace SyveZa.BatchFlow4.Controls.Tests
{
    public class JobTests
    {
        /// <summary>
        /// The lookup uses the runtime type, so a private field declared on a base class is not
        /// found; an unknown name throws a NullReferenceException, and a wrong T throws an
        /// InvalidCastException.
        /// </summary>
        static T Field<T>(object owner, string name) => (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);

        [Fact]
        public void ExportOffersOrientationOnlyWhileDetailPagesAreIncluded()
        {
            using (var export = new frmExport("Export?", "OK", new List<UltraGridRow>(), false, false))
            {
                var orientation = Field<GroupBox>(export, "GroupBox_Orientation");
                var fields = Field<CheckBox>(export, "CheckBox_Fields");
                Assert.False(export.ExportToZIP);
                // Toggling the box both ways shows that the group's enabled state follows it, not
                // just its starting value.
                fields.Checked = false;
                Assert.False(orientation.Enabled);
                fields.Checked = true;
                Assert.True(orientation.Enabled);
            }
        }

        [Fact]
        public void FlowToUserClosesOnlyWithAUserAndTellsReplaceFromInject()
        {
            using (var form = new FrmFlowToUser())
            {
                // Initialize runs before Show, so the lookup and the radio group exist when they
                // are set below.
                form.Initialize();
                form.Show();
                var flowToUser = Field<ctrlFlowToUser>(form, "_flowToUser");
                var users = Field<DevExpress.XtraEditors.LookUpEdit>(flowToUser, "lueUsers");
                var ok = (Button)form.AcceptButton;

                ok.PerformClick();
                // With no user chosen the click leaves DialogResult at None, so the form stays
                // open.
                Assert.Equal(DialogResult.None, form.DialogResult);

                users.Properties.DataSource = new List<FlowUser> { new FlowUser { Id = System.Guid.NewGuid(), Login = "anna", DisplayName = "Anna" } };
                // EditValue is a login, which has to match an entry in the data source.
                users.EditValue = "anna";
                // Index 0 of the flow type group is the one the assertion below expects to be
                // Replace.
                Field<DevExpress.XtraEditors.RadioGroup>(flowToUser, "rgFlowType").SelectedIndex = 0;
                ok.PerformClick();
                Assert.Equal(DialogResult.OK, form.DialogResult);
                FlowToUserResult result = form.Result();
                Assert.Equal("anna", result.Login);
                Assert.Equal((int)FlowToUserType.Replace, result.FlowType);
            }
        }

        [Fact]
        public void TemplateLimitedToPublicIsSavedAsPublic()
        {
            var create = new CreateTemplate();
            create.Template = new TemplateHeader { Name = "Husleje", IsPublic = false, UseAmount = true };
            Assert.False(create.Template.IsPublic);
            // Only IsPublic changes; the assertions below check that Name and UseAmount survive.
            create.enableOnlyPublic();
            TemplateHeader template = create.Template;
            Assert.True(template.IsPublic);
            Assert.Equal("Husleje", template.Name);
            Assert.True(template.UseAmount);
        }
    }
}
