/*
 * Carries the Guid of a saved contract to Saved event handlers.
 */
using System;
using Syveza;

namespace ContractArchive
{
    internal class SavedEventArgs : EventArgs
    {
        public SavedEventArgs(Guid Contract)
        {
            this.Contract = Contract;
        }

        public Guid Contract { get; }
    }
}
