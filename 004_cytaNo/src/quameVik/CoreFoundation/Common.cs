/*
 * Provides process-wide logging plus small helpers for machine identity, program version and hex
 * conversion of byte arrays. Log writes only when a test.txt marker file exists in the base
 * directory, while LogException writes regardless; the overloads with a force flag pick one of the
 * two. Both writers build their folder from WorkspaceManager's base directory, or from its user
 * root path in SelteTra run mode, and each holds its own static lock. A static constructor sets an
 * advanced-mode flag from the major file version of the temp package path.
 */
using System;
using System.Text;
using System.Diagnostics;
using System.IO;
using AppInfo;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// 公共函数类
    /// </summary>
    public partial class Common
    {
        #region static constructor
        /// <summary>
        /// Runs once, before the first use of Common; field initializers run before this body, so
        /// the value set here is the one that stays.
        /// </summary>
        static Common()
        {
            try
            {
                FileVersionInfo o = FileVersionInfo.GetVersionInfo(
                    WorkspaceManager.GetTempPackagePath());
                // A major version of 3 or more turns advanced mode on; any failure reading the
                // version info is swallowed and leaves the flag false.
                bIsAdvanceMode = o.FileMajorPart >= 3;
            }
            catch (Exception) { }
        }
        #endregion

        #region write to log file
        /// <summary>
        /// Separate lock objects let the debug log and the exception log be written at the same
        /// time, while writes to the same log are serialized within the process.
        /// </summary>
        static bool bIsAdvanceMode = false;
        static object logLocker = new object();
        static object exceptionLogLocker = new object();
        /// <summary>
        /// 写日志文件
        /// </summary>
        /// <param name="text"></param>
        public static void Log(string text)
        {
            // if is not in test mode, not write log
            if (!File.Exists(Path.Combine(WorkspaceManager.GetBaseDirectory(), "test.txt")))
            {
                // Outside test mode every call returns here, so none of the filtering or file work
                // below runs.
                return;
            }

            // 1.1 filter device info for debug
            if (!string.IsNullOrEmpty(text) && 
                WorkspaceManager.GetRunMode() == RunType.GarroVik &&
                !Common.IsFullLogMode())
            {
                // The keywords are matched against a lowered copy, so "ADBHelper" and "adbhelper"
                // are treated the same; the original text is kept for output.
                string lower = text.ToLower();
                if (lower.Contains("adb interface") || lower.Contains("airmobilemanager") ||
                    lower.Contains("adbhelper") || lower.Contains("deviceid") || 
                    lower.Contains("adp") || lower.Contains("deviceid"))
                {
                    // The marker "UsbHostHook device" is searched in lower case, as the text is.
                    string title = "usbhosthook device";
                    // A message with a keyword but without the marker is dropped entirely.
                    int index = lower.IndexOf(title);
                    if (index < 0 || index > text.Length - 2)
                    {
                        return;
                    }
                    // Keeps the text up to and including the marker's first character: with the
                    // marker at index 15, the first 16 characters are logged.
                    text = text.Substring(0, index + 1);
                }
            }

            string subDir = "logs";
            string logDir = WorkspaceManager.GetBaseDirectory();
            string testDir = logDir.TrimEnd(new char[] { '\\' }) + "\\" + subDir;
            // In SelteTra run mode the logs folder moves under the user root path instead of the
            // base directory.
            if (WorkspaceManager.GetRunMode() == RunType.SelteTra)
            {
                logDir = WorkspaceManager.GetUserRootPath();
                testDir = logDir.TrimEnd(new char[] { '\\' }) + "\\" + subDir;
            }
            lock (logLocker)
            {
                try
                {
                    if (!Directory.Exists(testDir))
                    {
                        Directory.CreateDirectory(testDir);
                    }
                    // Each call opens a new file named by the current time down to ten-thousandths
                    // of a second; append mode means two calls with the same stamp add to one file
                    // instead of overwriting it.
                    StreamWriter asw = new StreamWriter(testDir + "\\" +
                        DateTime.Now.ToString("yyyMMdd_hhmmss_ffff") + ".log", true, Encoding.UTF8);
                    try
                    {
                        asw.WriteLine("[Time]" + DateTime.Now.ToString() + "\r\n");
                        asw.WriteLine(text);
                        asw.Flush();
                        asw.Close();
                    }
                    finally
                    {
                        if (asw != null)
                            ((IDisposable)asw).Dispose();
                    }
                }
                catch (Exception) { }
            }
        }

        /// <summary>
        /// return whether is test mode
        /// </summary>
        /// <returns></returns>
        public static bool IsTestMode()
        {
            if (File.Exists(Path.Combine(WorkspaceManager.GetBaseDirectory(), "test.txt")))
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Full log mode, signalled by a full.txt file, turns off the device-keyword filtering in
        /// Log.
        /// </summary>
        public static bool IsFullLogMode()
        {
            if (File.Exists(Path.Combine(WorkspaceManager.GetBaseDirectory(), "full.txt")))
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// return whether is vshost mode
        /// </summary>
        /// <returns></returns>
        public static bool IsVshostMode()
        {
            // Looks for the program's .vshost.exe companion in the base directory, named from the
            // temp package path without its extension.
            string s1 = Path.Combine(WorkspaceManager.GetBaseDirectory(),
                Path.GetFileNameWithoutExtension(WorkspaceManager.GetTempPackagePath()) +
                ".vshost.exe");
            return File.Exists(s1);
        }

        /// <summary>
        /// 写日志文件
        /// </summary>
        /// <param name="text"></param>
        public static void LogException(string text)
        {
            LogException(text, "");
        }

        /// <summary>
        /// Unlike Log, this writes whether or not test mode is on, into an "exception" folder
        /// beside the logs folder; write errors are swallowed.
        /// </summary>
        public static void LogException(string text, string funcTitle)
        {
            string subDir = "exception";
            string logDir = WorkspaceManager.GetBaseDirectory();
            string testDir = logDir.TrimEnd(new char[] { '\\' }) + "\\" + subDir;
            if (WorkspaceManager.GetRunMode() == RunType.SelteTra)
            {
                logDir = WorkspaceManager.GetUserRootPath();
                testDir = logDir.TrimEnd(new char[] { '\\' }) + "\\" + subDir;
            }
            lock (exceptionLogLocker)
            {
                try
                {
                    if (!Directory.Exists(testDir))
                    {
                        Directory.CreateDirectory(testDir);
                    }
                    StreamWriter asw = new StreamWriter(testDir + "\\" +
                        DateTime.Now.ToString("yyyMMdd_hhmmss_ffff") + ".log", true, Encoding.GetEncoding("utf-8"));
                    try
                    {
                        asw.WriteLine("[Time]" + DateTime.Now.ToString() + "\r\n");
                        if (!string.IsNullOrEmpty(funcTitle))
                        {
                            asw.WriteLine("[FunctionTitle]" + funcTitle);
                        }
                        asw.WriteLine(text);
                        asw.Flush();
                    }
                    finally
                    {
                        if (asw != null)
                            ((IDisposable)asw).Dispose();
                    }
                }
                catch (Exception) { }
            }
        }

        /// <summary>
        /// Writes through Log, which writes only in test mode; a forced entry goes through
        /// LogException instead, which always writes.
        /// </summary>
        public static void Log(string text, bool blnForce)
        {
            Log(text, string.Empty, blnForce);
        }

        public static void Log(string text, string funcTitle, bool blnForce)
        {
            if (blnForce)
            {
                LogException(text, funcTitle);
                return;
            }
            // Without the force flag the function title, when given, goes on its own line before
            // the text, and the result is still subject to Log's test-mode check and filtering.
            Log(string.IsNullOrEmpty(funcTitle) ? text : "[FunctionTitle]" + funcTitle + "\r\n" + text);
        }

        public static void LogException(Exception ex, string funcTitle = "")
        {
            LogException(ex.ToString(), funcTitle);
        }

        /// <summary>
        /// Logs a component's name and version, e.g. "[Version]Player 1.2".
        /// </summary>
        public static void LogVersion(string name, string version)
        {
            LogException("[Version]" + name + " " + version, string.Empty);
        }
        #endregion

        #region machine and version
        /// <summary>
        /// The MAC address of the first network interface that is up and not a loopback, as hex
        /// digits such as "00155D012A3B"; empty when there is none.
        /// </summary>
        public static string GetMacAddress()
        {
            foreach (System.Net.NetworkInformation.NetworkInterface ni in System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces())
            {
                if (ni.OperationalStatus == System.Net.NetworkInformation.OperationalStatus.Up &&
                    ni.NetworkInterfaceType != System.Net.NetworkInformation.NetworkInterfaceType.Loopback)
                {
                    // PhysicalAddress.ToString gives the bytes as uppercase hex with no
                    // separators; an interface without an address gives an empty string and is
                    // skipped.
                    string mac = ni.GetPhysicalAddress().ToString();
                    if (mac.Length > 0)
                    {
                        return mac;
                    }
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// The program's version as one number, its parts joined: "1.2.3.4" gives 1234.
        /// </summary>
        public static int GetSoftVersionInt()
        {
            int version = 0;
            // When the joined digits do not parse, for example because they overflow an int,
            // TryParse leaves version at 0 and that is returned.
            int.TryParse(System.Windows.Forms.Application.ProductVersion.Replace(".", ""), out version);
            return version;
        }
        #endregion

        #region Convert byte array to/from string

        /// <summary>
        /// convert byte to string
        /// </summary>
        /// <param name="arrData"></param>
        /// <returns></returns>
        public static string ToHexString(byte[] arrData)
        {
            string str = string.Empty;
            if (arrData != null)
            {
                foreach (byte b in arrData)
                {
                    // Each byte becomes two lowercase digits, so byte 10 gives "0a"; a null or
                    // empty array gives an empty string.
                    str += Convert.ToString(b, 16).PadLeft(2, '0');
                }
            }
            return str;
        }
        /// <summary>
        /// convert string of hex to byte array
        /// </summary>
        /// <param name="strData"></param>
        /// <returns></returns>
        public static byte[] FromHexString(string strData)
        {
            // A null or empty string gives null rather than an empty array.
            byte[] bytes = null;
            if (!String.IsNullOrEmpty(strData))
            {
                // An odd length drops the last character: "0aF" gives one byte, 0x0A.
                int count = (int)Math.Floor(strData.Length / 2.0);
                bytes = new byte[count];
                for (int i = 0; i < count; i++)
                {
                    // Each pair is read as base 16 in either case, so "0aFF" gives 0x0A, 0xFF; a
                    // pair that is not hex makes Convert.ToByte throw.
                    bytes[i] = Convert.ToByte(strData.Substring(i * 2, 2), 16);
                }
            }
            return bytes;
        }
        #endregion
    }
}
