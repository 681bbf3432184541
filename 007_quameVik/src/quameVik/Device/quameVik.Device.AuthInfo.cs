using System;
using System.Collections.Generic; 
using System.Runtime.InteropServices;
using Plist;
using System.Web;

namespace quameVik.Device
{
	/// <summary>
	/// The native imports below read the computer name and the current hardware profile, which
	/// GetHwProfile and GetComputerInfo expose.
	/// </summary>
	public class AuthInfo
	{
        // Native Methods
        [DllImport("Kernel32.dll", EntryPoint = "GetComputerName")]
        private static extern bool GetComputerName(IntPtr buffer, ref int size);

        [DllImport("Kernel32.dll", EntryPoint = "SetComputerName")]
        private static extern bool SetComputerName(string name);

        /// <summary>
        /// SetLastError = true keeps the Win32 error code, so a failed call can be read with
        /// Marshal.GetLastWin32Error.
        /// </summary>
        [DllImport("advapi32.dll", EntryPoint = "GetCurrentHwProfile", SetLastError = true)]
        internal static extern bool GetCurrentHwProfile(IntPtr profile);

        // Methods
        private static string GetMachineName()
        {
            return null;
        }

        private static string NormalizeValue(string value)
        {
            return null;
        }

        public static string GetInfoString(InfoType type)
        {
            return null;
        }

        /// <summary>
        /// maxLength is meant to cap the length of the returned string, yet both overloads always
        /// return null.
        /// </summary>
        public static string GetInfoString(InfoType type, int maxLength)
        {
            return null;
        }

        public static string CreateGuid()
        {
            return null;
        }

        public static void GetAuthFiles(string saveFolder)
        {
        }

        public static void SetAuthFiles(string strFolder)
        {
        }

        public static string GetHwProfile()
        {
            return null;
        }

        public static string GetProductId(bool fromX64)
        {
            return null;
        }

        public static Dictionary<object, object> GetComputerInfo()
        {
            return null;
        }

        public static Dictionary<object, object> GetComputerInfo(bool fromX64)
        {
            return null;
        }

        public static Dictionary<object, object> GetComputerInfo(bool fromX64, bool includeComputerName)
        {
            return null;
        }

        public static void GetComputerInfo(string saveFolder)
        {
        }

        public static void SetComputerInfo(string strPlist)
        {
        }

        public static object GetRegister(string strPath, string strKey)
        {
            return null;
        }

        /// <summary>
        /// Always returns true, whether or not anything is written or blnDelete is set.
        /// </summary>
        public static bool SetRegister(string strPath, string strKey, object objValue, bool blnDelete)
        {
            return true;
        }

        // Nested Types
        internal struct HwProfileInfo
        {
            // Fields
            public int DockInfo;
            
            /// <summary>
            /// SizeConst = 39 leaves room for a 38-character braced GUID plus its terminating null.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst=39)]
            public string HwProfileGuid;
            
            /// <summary>
            /// The profile name is held in a fixed inline buffer of 80 characters.
            /// </summary>
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst=80)]
            public string HwProfileName;
        }
	}
}
