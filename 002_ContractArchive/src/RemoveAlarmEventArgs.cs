/*
 * Carries the alarm whose entry asks to be discarded, for DesktopAlarmControl's remove handler.
 */
using System;
using Syveza;

namespace ContractArchive
{
    public class RemoveAlarmEventArgs : EventArgs
    {
        public RemoveAlarmEventArgs(ContractAlarmInfo alarm)
        {
            Alarm = alarm;
        }

        public ContractAlarmInfo Alarm { get; }
    }
}
