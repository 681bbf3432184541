/*
 * Declares the Win32 structures and imports used to paint a layered window from a bitmap. A caller
 * takes the screen DC with GetDC and makes a memory DC with CreateCompatibleDC. It selects a GDI
 * bitmap into the memory DC with SelectObject, then hands both DCs, plus POINT, SIZE and
 * BLENDFUNCTION values, to UpdateLayeredWindow. Afterwards it selects the old object back and
 * frees the bitmap, the memory DC and the screen DC.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule.Interop
{
    #region NativeMethods
    /// <summary>
    /// 分层窗体所需的Win32 API
    /// </summary>
    internal partial class NativeMethods
    {
        /// <summary>
        /// Point
        /// </summary>
        public struct POINT
        {
            public int x;
            public int y;

            public POINT(int x, int y)
            {
                this.x = x;
                this.y = y;
            }
        }

        /// <summary>
        /// Size
        /// </summary>
        public struct SIZE
        {
            public int cx;
            public int cy;

            public SIZE(int cx, int cy)
            {
                this.cx = cx;
                this.cy = cy;
            }
        }

        /// <summary>
        /// ARGB
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        private struct ARGB
        {
            /// <summary>
            /// Pack = 1 with four byte fields keeps this at exactly four bytes, blue first, which
            /// is the byte order of a 32-bit ARGB pixel in little-endian memory.
            /// </summary>
            public byte Blue;
            public byte Green;
            public byte Red;
            public byte Alpha;
        }

        /// <summary>
        /// BLENDFUNCTION
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct BLENDFUNCTION
        {
            /// <summary>
            /// Field order and Pack = 1 have to stay as they are, because the struct is passed by
            /// ref to UpdateLayeredWindow and must match the native four-byte BLENDFUNCTION.
            /// </summary>
            public byte BlendOp;
            public byte BlendFlags;
            public byte SourceConstantAlpha;
            public byte AlphaFormat;
        }

        /// <summary>
        /// Returns false on failure; SetLastError lets Marshal.GetLastWin32Error read the reason.
        /// </summary>
        [DllImport("user32.dll", EntryPoint = "UpdateLayeredWindow", ExactSpelling = true, SetLastError = true)]
        public static extern bool UpdateLayeredWindow(IntPtr hwnd, IntPtr hdcDst, ref NativeMethods.POINT pptDst, ref NativeMethods.SIZE psize, IntPtr hdcSrc, ref NativeMethods.POINT pptSrc, int crKey, ref NativeMethods.BLENDFUNCTION pblend, int dwFlags);

        [DllImport("user32.dll", EntryPoint = "GetDC", ExactSpelling = true, SetLastError = true)]
        public static extern IntPtr GetDC(IntPtr hWnd);

        [DllImport("user32.dll", EntryPoint = "ReleaseDC", ExactSpelling = true)]
        public static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

        [DllImport("gdi32.dll", EntryPoint = "CreateCompatibleDC", ExactSpelling = true, SetLastError = true)]
        public static extern IntPtr CreateCompatibleDC(IntPtr hDC);

        [DllImport("gdi32.dll", EntryPoint = "DeleteDC", ExactSpelling = true, SetLastError = true)]
        public static extern bool DeleteDC(IntPtr hdc);

        /// <summary>
        /// Returns the object previously selected into the DC, which has to be selected back before
        /// the new bitmap can be deleted.
        /// </summary>
        [DllImport("gdi32.dll", EntryPoint = "SelectObject", ExactSpelling = true)]
        public static extern IntPtr SelectObject(IntPtr hDC, IntPtr hObject);

        [DllImport("gdi32.dll", EntryPoint = "DeleteObject", ExactSpelling = true, SetLastError = true)]
        public static extern bool DeleteObject(IntPtr hObject);
    }
    #endregion
}
