/*
 * Declares the native calls, constants and RECT layout for a thread-local CBT hook: install it for
 * the current thread, catch a window's activation, read window rectangles and move a window, then
 * unhook.
 */
using System;
using System.Runtime.InteropServices;

namespace APPRON70
{
    /// <summary>
    /// The user32 and kernel32 calls that MsgBox makes to centre a message box on its owner. Under
    /// Mono, app.config maps both DLLs to libwinapi.so (stubs/WinAPI).
    /// </summary>
    internal static class WinAPI
    {
        internal const int GWLP_HINSTANCE = -6;
        /// <summary>
        /// Combined, these flags make SetWindowPos only move a window, ignoring cx, cy and
        /// hWndInsertAfter and not activating it.
        /// </summary>
        internal const uint SWP_NOSIZE = 0x0001;
        internal const uint SWP_NOZORDER = 0x0004;
        internal const uint SWP_NOACTIVATE = 0x0010;

        /// <summary>
        /// A WH_CBT hook is called with nCode HCBT_ACTIVATE, and wParam the window's handle, just
        /// before a window is activated.
        /// </summary>
        internal enum HHOOK { WH_CBT = 5 }

        internal enum CBTCODE { HCBT_ACTIVATE = 5 }

        /// <summary>
        /// The delegate handed to SetWindowsHookEx must stay referenced until UnhookWindowsHookEx,
        /// or the collector may free it while native code still calls it.
        /// </summary>
        internal delegate IntPtr HOOKPROC(int nCode, IntPtr wParam, IntPtr lParam);

        [StructLayout(LayoutKind.Sequential)]
        internal struct RECT
        {
            public int Left;
            public int Top;
            public int Right;
            public int Bottom;

            public RECT(int left, int top, int right, int bottom)
            {
                Left = left;
                Top = top;
                Right = right;
                Bottom = bottom;
            }
        }

        [DllImport("user32.dll")]
        internal static extern IntPtr GetWindowLong(IntPtr hWnd, int nIndex);

        [DllImport("kernel32.dll")]
        internal static extern IntPtr GetCurrentThreadId();

        [DllImport("user32.dll")]
        internal static extern IntPtr SetWindowsHookEx(HHOOK idHook, HOOKPROC lpfn, IntPtr hMod, IntPtr dwThreadId);

        [DllImport("user32.dll")]
        internal static extern IntPtr CallNextHookEx(IntPtr hhk, int nCode, IntPtr wParam, IntPtr lParam);

        [DllImport("user32.dll")]
        internal static extern bool UnhookWindowsHookEx(IntPtr hhk);

        [DllImport("user32.dll")]
        internal static extern bool GetWindowRect(IntPtr hWnd, out RECT lpRect);

        [DllImport("user32.dll")]
        internal static extern bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, uint uFlags);
    }
}
