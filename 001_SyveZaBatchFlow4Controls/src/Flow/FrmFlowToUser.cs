using System.Windows.Forms;
using SyveZa.BatchFlow4.Controls.Helpers;

namespace SyveZa.BatchFlow4.Controls.Flow
{
    /// <summary>
    /// The values of ctrlFlowToUser's flow type choice: the chosen user approves for me, or
    /// approves before the document comes back to me.
    /// </summary>
    public enum FlowToUserType
    {
        Replace = 0,
        Inject = 1
    }

    /// <summary>
    /// Asks for the user to pass the current document on to; OK only closes once a user is chosen.
    /// </summary>
    public class FrmFlowToUser : HostForm
    {
        private readonly ctrlFlowToUser _flowToUser = new ctrlFlowToUser();

        public FrmFlowToUser()
        {
            Host(_flowToUser, "BATCHWEB_FORWARD");
            AddButton("CANCEL", DialogResult.Cancel);
            // The result is set only once a user is chosen: Mono closes a dialog as soon as a button sets it.
            AcceptButton = AddButton("OK", DialogResult.None, (sender, e) =>
            {
                if (_flowToUser.ValidateResult())
                    DialogResult = DialogResult.OK;
            });
        }

        public void Initialize()
        {
            _flowToUser.Initialize();
        }

        public FlowToUserResult Result()
        {
            return _flowToUser.GetResult();
        }
    }
}
