/*
 * Shows a standard message box centered over its owner window instead of at the default position.
 * The static Show creates a private instance for the owner and runs one box with it. Before the
 * box opens, a thread-local WH_CBT hook is installed with HookProc as its callback. When the box
 * is activated, HookProc moves it so its center matches the owner's center, then removes the hook.
 * As a result, only the first activation is repositioned.
 */
using System;
using System.Security;
using System.Windows.Forms;

namespace APPRON71
{
    public class MsgBox
    {
        public static DialogResult Show(IWin32Window owner, string messageBoxText,
                    string caption, MessageBoxButtons button, MessageBoxIcon icon)
        {
            MsgBox msgboxEx = new MsgBox(owner);
            // The instance lives only for this one box, so the hook handle and the delegate belong
            // to this call alone.
            return msgboxEx.Show(messageBoxText, caption, button, icon);
        }

        private readonly IWin32Window m_ownerWindow;
        private IntPtr m_hHook;
        // The hook's delegate, kept for as long as the box is open: native code calls it.
        private WinAPI.HOOKPROC m_hookProc;

        private MsgBox(IWin32Window window)
        {
            m_ownerWindow = window;
        }

        private DialogResult Show(string messageBoxText,
                string caption, MessageBoxButtons button, MessageBoxIcon icon)
        {
            // インスタンスハンドルの取得
            IntPtr hInstance = WinAPI.GetWindowLong(m_ownerWindow.Handle, WinAPI.GWL_HINSTANCE);

            // スレッドIDの取得
            IntPtr threadId = WinAPI.GetCurrentThreadId();

            // スレッドローカルフックプロシージャのインストール（WH_CBT）
            m_hookProc = HookProc;
            // The hook is installed on the current thread only, so it sees just the windows that
            // MessageBox.Show creates on this thread.
            m_hHook = WinAPI.SetWindowsHookEx(5, m_hookProc, hInstance, threadId);

            DialogResult result = MessageBox.Show(m_ownerWindow, messageBoxText,
                                            caption, button, icon);
            // Keeps the delegate reachable until MessageBox.Show has returned, because native code
            // may still call it while the box is open.
            GC.KeepAlive(m_hookProc);
            return result;
        }

        IntPtr HookProc(int nCode, IntPtr wParam, IntPtr lParam)
        {
            // The activated window's handle arrives in wParam. For example, with an owner from
            // x=100 to x=900 and a box 300 wide, nX = 100 + 400 - 150 = 350.
            if (nCode == WinAPI.HCBT_ACTIVATE)
            {
                WinAPI.GetWindowRect(m_ownerWindow.Handle, out WinAPI.RECT ownerRect);
                WinAPI.GetWindowRect(wParam, out WinAPI.RECT boxRect);

                // メッセージボックスの位置・サイズを計算
                int nX = ownerRect.Left + ((ownerRect.Right - ownerRect.Left) / 2) - ((boxRect.Right - boxRect.Left) / 2);
                int nY = ownerRect.Top + ((ownerRect.Bottom - ownerRect.Top) / 2) - ((boxRect.Bottom - boxRect.Top) / 2);

                // メッセージボックスを移動（SWP_NOACTIVATE付き）
                WinAPI.SetWindowPos(wParam, 0, nX, nY, 0, 0, WinAPI.SWP_NOZORDER | WinAPI.SWP_NOSIZE | 0x0010);

                // フックを解除する
                IntPtr p = WinAPI.CallNextHookEx(m_hHook, nCode, wParam, lParam);
                // The hook is removed on the first activation so that later activations are left
                // where they are; m_hHook is then cleared.
                WinAPI.UnhookWindowsHookEx(m_hHook);
                m_hHook = 0;
                return p;
            }

            // 次のフックプロシージャを呼ぶ
            return WinAPI.CallNextHookEx(m_hHook, nCode, wParam, lParam);
        }
    }
}
