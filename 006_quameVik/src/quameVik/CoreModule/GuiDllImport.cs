/*
 * Declares user32 imports for creating, placing, showing and destroying the caret, for turning a
 * key into Unicode text, and for sending window messages, plus public static wrappers for caret
 * display and key-to-text lookup. As shown, the caret wrappers return true or do nothing and the
 * key-to-text methods return null. SendMessage is the only import callers can reach directly.
 */
#region Using directives
using System;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
#endregion
namespace quameVik.CoreModule
{
    public class GuiDllImport
    {
        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool CreateCaret(IntPtr hWnd, IntPtr hBitmap, int nWidth, int nHeight);

        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool SetCaretPos(int x, int y);

        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool ShowCaret(IntPtr hWnd);

        protected static bool mCreateCaret;
        [DllImport("user32.dll", SetLastError = true)]
        private static extern bool DestroyCaret();

        /// <summary>
        /// ToUnicode writes up to bufferSize characters into receivingBuffer. Its return value is
        /// the count written, or negative for a dead key.
        /// </summary>
        [DllImport("user32.dll", CharSet = CharSet.Unicode)]
        private static extern int ToUnicode(uint virtualKeyCode, uint scanCode, byte[] keyboardState, StringBuilder receivingBuffer, int bufferSize, uint flags);

        [DllImport("user32.dll")]
        public static extern int SendMessage(IntPtr hWnd, int Msg, int wParam, int lParam);

        public static bool ShowCaret(Control ctl)
        {

          

            return true;

        }

        /// <summary>
        /// 光标作为输入同步标识
        /// </summary>
        /// <param name="hWnd"></param>
        /// <param name="sizeCaret"></param>
        /// <param name="location"></param>
        /// <returns></returns>
        public static bool ShowCaret(IntPtr hWnd, Size sizeCaret, Point location)
        {
            // Reports success for any handle, size and location without creating or moving a
            // caret.
            return true;
        }

        public static void HideCaret()
        {
        }

        public static string GetCharsFromKeys(Keys keys, bool shift)
        {


            // Returns null for every key and shift state, so callers must test for null before
            // using the text.
            return null;
        }

        public static string GetKeyCodeChar(Keys keyCode)
        {




            // Returns null for every key code.
            return null;
        

        }
    }
}
