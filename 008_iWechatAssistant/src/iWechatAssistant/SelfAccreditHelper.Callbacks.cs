using System;
using System.Runtime.InteropServices;

namespace iWechatAssistant
{
    public partial class SelfAccreditHelper
    {
        /// <summary>
        /// Callbacks handed to the native StartWeHelpWork; C calling convention like the export.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void WXBackupKeyCB(IntPtr data, int len);

        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void WXContactCB(string strPath, int len);

        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        public delegate void WXLogCB(string strInfo, int len);
    }
}
