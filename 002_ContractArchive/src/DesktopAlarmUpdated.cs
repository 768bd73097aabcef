using System;

namespace ContractArchive {
    /// <summary>
    /// Carries the alarm count when the alarm list is updated
    /// </summary>
    public class DesktopAlarmUpdated: EventArgs {
        /// <summary>
        /// The count after the change, e.g. 0 once the last alarm is dismissed.
        /// </summary>
        public DesktopAlarmUpdated(int alarmCount)
        {
            AlarmCount = alarmCount;
        }

        public int AlarmCount { get; set; }
    }

}
