/*
 * Declares a delegate type that receives a contract's Guid.
 */
using System;

namespace ContractArchive
{
    public delegate void ShowContractItemEventHandler(System.Guid contractId);
}
