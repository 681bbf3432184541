using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace quameVik.CoreFoundation
{
    public partial class Common
    {
        /// <summary>
        /// The wParam of the WM_COPYDATA message: the number the receiving forms check
        /// (003 LiveUpdateForm.WndProc).
        /// </summary>
        private const int CopyDataId = 61728;

        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private struct COPYDATASTRUCT
        {
            public IntPtr dwData;
            public int cbData;
            public string lpData;
        }

        [DllImport("user32.dll", CharSet = CharSet.Unicode)]
        private static extern IntPtr FindWindowW(string lpClassName, string lpWindowName);

        [DllImport("user32.dll", CharSet = CharSet.Unicode)]
        private static extern IntPtr SendMessageW(IntPtr hWnd, int msg, IntPtr wParam, ref COPYDATASTRUCT lParam);

        /// <summary>
        /// Sends text to the window titled target (BTPhone's Program.Main signals its running copy
        /// with it), as a WM_COPYDATA message.
        /// </summary>
        public static void DoSendMessage(Form owner, string target, string text)
        {
            IntPtr hWnd = FindWindowW(null, target);
            COPYDATASTRUCT data = new COPYDATASTRUCT { dwData = IntPtr.Zero, cbData = (text.Length + 1) * 2, lpData = text };
            SendMessageW(hWnd, Win32Const.WM_COPYDATA, (IntPtr)CopyDataId, ref data);
        }
    }
}
