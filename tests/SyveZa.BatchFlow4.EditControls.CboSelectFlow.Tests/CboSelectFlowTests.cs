/*
 * Tests the flow-selection control against a signed-in server fixture. They cover three things:
 * which profiles the list shows, with and without a group filter; whether a chosen profile
 * survives a forced reload; and whether a keyboard pick is taken after focus enters the list. Each
 * test builds its profiles and control inside its own ServerFixture using block.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Syveza.Entities;
using Syveza.Tests.Shared;
using Xunit;
using static Syveza.Enumerations;

namespace SyveZa.BatchFlow4.EditControls.CboSelectFlow.Tests
{
    public class CboSelectFlowTests
    {
        [Fact]
        public void TheListHoldsTheBlankEntryAndTheActiveVisibleProfilesOfTheChosenGroup()
        {
            using (var server = new ServerFixture())
            {
                var session = server.SignIn();
                // Beside the stored Director and Standard: profiles stored as the profiles editor does.
                foreach (var (name, group, active, visible) in new[] { ("Sales A", "Sales", true, true), ("Sales off", "Sales", false, true), ("Sales hidden", "Sales", true, false) })
                {
                    // The session is passed by ref to both the profile constructor and the save,
                    // as their signatures require.
                    var profile = new StepflowProfile(ref session) { Name = name, GroupName = group, Active = active, Visible = visible };
                    session.Flow.SaveStepFlowProfile(ref profile);
                }
                var ctrl = new ctrlCBOSelectFlow();
                ctrl.LoadProfiles(CollectionLoadOption.ForceReload);
                // Only the active and visible profile joins the stored ones, so the inactive and
                // hidden ones are left out. The blank entry comes first and the rest follow in
                // name order.
                Assert.Equal(new[] { "", "Director", "Sales A", "Standard" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));

                // The group text differs from the stored group name in case and has a trailing
                // space, yet selecting it still narrows the list to the blank entry and the one
                // matching profile. So the filter's comparison has to tolerate both differences.
                ctrl.cboFlowGroup.Items.AddRange(new object[] { "", "sales " });
                ctrl.cboFlowGroup.SelectedIndex = 1;
                Assert.Equal(new[] { "", "Sales A" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));
            }
        }

        [Fact]
        public void AChosenProfileStaysChosenWhenTheListIsReloaded()
        {
            using (var server = new ServerFixture())
            {
                server.SignIn();
                var ctrl = new ctrlCBOSelectFlow();
                ctrl.LoadProfiles(CollectionLoadOption.ForceReload);
                // The user clicks the list and picks Standard.
                typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(ctrl.CboFlow, new object[] { EventArgs.Empty });
                // The click raised through reflection comes first because OnClick is protected;
                // the selection that follows is then treated as the user's pick.
                ctrl.CboFlow.SelectedItem = ctrl.CboFlow.Items.Cast<StepflowProfile>().Single(p => p.Name == "Standard");

                // A profile edit reloads the profiles as new instances.
                ctrl.LoadProfiles(CollectionLoadOption.ForceReload);
                // The reload creates new instances, so the check goes by name. The next line
                // requires the control's SelectedItem to be the very instance the combo now shows.
                Assert.Equal("Standard", (ctrl.CboFlow.SelectedItem as StepflowProfile)?.Name);
                Assert.Same(ctrl.CboFlow.SelectedItem, ctrl.SelectedItem);
            }
        }

        [Fact]
        public void AProfilePickedWithTheKeyboardAfterTabbingIntoTheListIsTaken()
        {
            using (var server = new ServerFixture())
            {
                server.SignIn();
                var ctrl = new ctrlCBOSelectFlow();
                // Initialize is called before subscribing, and the list it loads must already
                // contain Standard for the index lookup below.
                ctrl.Initialize();
                StepflowProfile taken = null;
                ctrl.SelectedChanged += p => taken = p;
                // The user tabs into the list and picks Standard with the arrow keys.
                typeof(Control).GetMethod("OnEnter", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(ctrl.CboFlow, new object[] { EventArgs.Empty });
                // FindIndex gives -1 if Standard is missing, which clears the selection and makes
                // the assertion fail.
                ctrl.CboFlow.SelectedIndex = ctrl.CboFlow.Items.Cast<StepflowProfile>().ToList().FindIndex(p => p.Name == "Standard");
                Assert.Equal("Standard", taken?.Name);
            }
        }
    }
}
