/*
 * Declares a parameterless delegate type for refreshing the contract list.
 */
namespace ContractArchive.Controls
{
    public delegate void RefreshContractListEventHandler();
}
