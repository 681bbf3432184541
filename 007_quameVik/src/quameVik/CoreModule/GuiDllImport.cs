/*
 * Declares user32 entry points for the Win32 caret, key-to-text translation and window messages,
 * and puts static members that take WinForms types (Control, Keys, Size, Point) in front of them.
 * The native caret calls and ToUnicode are private, so callers go through ShowCaret, HideCaret and
 * the key helpers. DestroyCaret and SendMessage are public and called directly. The static
 * mCreateCaret flag is one value shared by every caller in the process.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class GuiDllImport
	{
		/// <summary>
		/// Process-wide flag shared by all callers. Being protected, it is also readable from
		/// subclasses.
		/// </summary>
		protected static bool mCreateCaret;

		/// <summary>
		/// With SetLastError = true, a false result can be followed by Marshal.GetLastWin32Error to
		/// read the Win32 error code.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "CreateCaret", SetLastError = true)]
		private static extern bool NativeCreateCaret(IntPtr hWnd, IntPtr hBitmap, int nWidth, int nHeight);
		[DllImport("user32.dll", EntryPoint = "SetCaretPos", SetLastError = true)]
		private static extern bool NativeSetCaretPos(int x, int y);
		[DllImport("user32.dll", EntryPoint = "ShowCaret", SetLastError = true)]
		private static extern bool NativeShowCaret(IntPtr hWnd);
		[DllImport("user32.dll", EntryPoint = "DestroyCaret", SetLastError = true)]
		public static extern bool DestroyCaret();
		/// <summary>
		/// ToUnicode writes the translated characters into buffer, up to bufferSize, and returns
		/// how many it wrote. keyState is the 256-byte keyboard state array, and CharSet.Unicode
		/// marshals the StringBuilder as UTF-16.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "ToUnicode", CharSet = CharSet.Unicode)]
		private static extern int NativeToUnicode(uint virtualKey, uint scanCode, byte[] keyState, StringBuilder buffer, int bufferSize, uint flags);
		/// <summary>
		/// SendMessage returns only after the target window procedure has handled the message, and
		/// it passes back that procedure's result.
		/// </summary>
		[DllImport("user32.dll", EntryPoint = "SendMessage")]
		public static extern int SendMessage(IntPtr hWnd, int Msg, int wParam, int lParam);

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool ShowCaret(Control ctl)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool ShowCaret(IntPtr hWnd, Size sizeCaret, Point location)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void HideCaret()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static string GetCharsFromKeys(Keys keys, bool shift)
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static string GetKeyCodeChar(Keys keyCode)
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public GuiDllImport()
		{
		}
	}
}
