using System;
using System.Linq;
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
                    var profile = new StepflowProfile(ref session) { Name = name, GroupName = group, Active = active, Visible = visible };
                    session.Flow.SaveStepFlowProfile(ref profile);
                }
                var ctrl = new ctrlCBOSelectFlow();
                ctrl.LoadProfiles(CollectionLoadOption.ForceReload);
                Assert.Equal(new[] { "", "Director", "Sales A", "Standard" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));

                ctrl.cboFlowGroup.Items.AddRange(new object[] { "", "sales " });
                ctrl.cboFlowGroup.SelectedIndex = 1;
                Assert.Equal(new[] { "", "Sales A" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));
            }
        }
    }
}
