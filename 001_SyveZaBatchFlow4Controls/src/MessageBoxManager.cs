/*
 * Replaces message box button captions on the calling thread through a Windows hook that sees each
 * message after a window handles it. Register installs one hook per thread, on Win32NT only. The
 * hook procedure writes the Yes, No and Cancel texts into each dialog-class window as it
 * initializes. Unregister removes the hook; the captions are shared by all threads.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;

namespace SyveZa.BatchFlow4.Controls
{
    /// <summary>
    /// While registered, the Yes, No and Cancel buttons of the message boxes shown on this thread
    /// carry the captions set here. It hooks the Windows dialog that MessageBox shows; where there
    /// is none (not Windows), the boxes keep their own captions.
    /// </summary>
    public static class MessageBoxManager
    {
        /// <summary>
        /// The captions are read each time a box initializes, so a change affects boxes shown
        /// later. The ampersand marks the access key.
        /// </summary>
        public static string Yes = "&Yes";
        public static string No = "&No";
        public static string Cancel = "Cancel";

        private delegate IntPtr HookProc(int nCode, IntPtr wParam, IntPtr lParam);
        // Held in a field so that the collector leaves the delegate alone while Windows calls it.
        private static readonly HookProc Proc = MessageBoxHookProc;
        /// <summary>
        /// ThreadStatic gives each thread its own hook; Unregister called on another thread sees
        /// zero and does nothing.
        /// </summary>
        [ThreadStatic] private static IntPtr _hook;

        public static void Register()
        {
            // If this thread is already hooked, or the platform is not Windows NT, Register does
            // nothing, so calling it twice installs only one hook.
            if (_hook != IntPtr.Zero || Environment.OSVersion.Platform != PlatformID.Win32NT)
                return;
            // A null module handle together with the current thread id hooks this thread only.
            _hook = SetWindowsHookEx(WH_CALLWNDPROCRET, Proc, IntPtr.Zero, GetCurrentThreadId());
        }

        public static void Unregister()
        {
            if (_hook == IntPtr.Zero)
                return;
            UnhookWindowsHookEx(_hook);
            _hook = IntPtr.Zero;
        }

        private static IntPtr MessageBoxHookProc(int nCode, IntPtr wParam, IntPtr lParam)
        {
            if (nCode >= 0)
            {
                var msg = (CWPRETSTRUCT)Marshal.PtrToStructure(lParam, typeof(CWPRETSTRUCT));
                var className = new StringBuilder(10);
                // #32770 is the Windows dialog class name, so every dialog of that class on the
                // thread gets the captions, not just message boxes.
                if (msg.message == WM_INITDIALOG && GetClassName(msg.hwnd, className, className.Capacity) > 0 && className.ToString() == "#32770")
                {
                    // Items that a box lacks, such as No on an OK-only box, stay untouched because
                    // no control has that id.
                    SetDlgItemText(msg.hwnd, IDYES, Yes);
                    SetDlgItemText(msg.hwnd, IDNO, No);
                    SetDlgItemText(msg.hwnd, IDCANCEL, Cancel);
                }
            }
            // Every message is passed down the chain, including those with negative codes.
            return CallNextHookEx(_hook, nCode, wParam, lParam);
        }

        private const int WH_CALLWNDPROCRET = 12;
        private const int WM_INITDIALOG = 0x0110;
        private const int IDCANCEL = 2;
        private const int IDYES = 6;
        private const int IDNO = 7;

        [StructLayout(LayoutKind.Sequential)]
        private struct CWPRETSTRUCT
        {
            public IntPtr lResult;
            public IntPtr lParam;
            public IntPtr wParam;
            public uint message;
            public IntPtr hwnd;
        }

        [DllImport("user32.dll")]
        private static extern IntPtr SetWindowsHookEx(int idHook, HookProc lpfn, IntPtr hInstance, int threadId);

        [DllImport("user32.dll")]
        private static extern bool UnhookWindowsHookEx(IntPtr idHook);

        [DllImport("user32.dll")]
        private static extern IntPtr CallNextHookEx(IntPtr idHook, int nCode, IntPtr wParam, IntPtr lParam);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern int GetClassName(IntPtr hWnd, StringBuilder lpClassName, int nMaxCount);

        [DllImport("user32.dll", CharSet = CharSet.Auto)]
        private static extern bool SetDlgItemText(IntPtr hWnd, int nIDDlgItem, string lpString);

        [DllImport("kernel32.dll")]
        private static extern int GetCurrentThreadId();
    }
}
