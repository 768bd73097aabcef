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
            FakeApi.SignIn();
            FakeApi.Instance.Answers["p_GetStepFlowProfilesV2"] = FakeApi.Table(
                new[] { "Id", "Name", "Description", "IsActive", "usercount", "FlowType", "groupname", "visible" },
                new object[] { "11111111-1111-1111-1111-111111111111", "Sales A", "", "True", "1", "0", "Sales", "True" },
                new object[] { "22222222-2222-2222-2222-222222222222", "Sales off", "", "False", "1", "0", "Sales", "True" },
                new object[] { "33333333-3333-3333-3333-333333333333", "Sales hidden", "", "True", "1", "0", "Sales", "False" },
                new object[] { "44444444-4444-4444-4444-444444444444", "Buying", "", "True", "1", "0", "Buying", null });
            var ctrl = new ctrlCBOSelectFlow();
            ctrl.LoadProfiles(CollectionLoadOption.ForceReload);
            Assert.Equal(new[] { "", "Sales A", "Buying" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));

            ctrl.cboFlowGroup.Items.AddRange(new object[] { "", "sales " });
            ctrl.cboFlowGroup.SelectedIndex = 1;
            Assert.Equal(new[] { "", "Sales A" }, ctrl.CboFlow.Items.Cast<StepflowProfile>().Select(p => p.Name));
        }
    }
}
