using System;
using System.Windows.Threading;

namespace SyveZa.BatchFlow4.Interface.Controls
{
    /// <summary>
    /// Runs an action once, interval milliseconds after the last of a burst of calls; each call
    /// restarts the wait. The wait is a WinForms timer, so the action runs on the UI thread from
    /// the program's WinForms message loop; priority and dispatcher are accepted for the callers'
    /// sake, because no WPF Dispatcher is pumped under that loop.
    /// </summary>
    public class DebounceDispatcher
    {
        private System.Windows.Forms.Timer _timer;

        public void Debounce(int interval, Action<object> action, object param = null,
            DispatcherPriority priority = DispatcherPriority.ApplicationIdle, Dispatcher disp = null)
        {
            _timer?.Dispose();
            var timer = new System.Windows.Forms.Timer() { Interval = interval };
            timer.Tick += (s, e) =>
            {
                timer.Dispose();
                if (_timer == timer) _timer = null;
                action(param);
            };
            _timer = timer;
            timer.Start();
        }
    }
}
