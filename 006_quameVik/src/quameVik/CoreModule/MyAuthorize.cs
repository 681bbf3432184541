/*
 * Keeps one process-wide authorization state in static fields. On first use, the static
 * constructor derives an 8-byte key from the system disk serial number, or from a MAC address if
 * there is none. It then loads server and local authorization records, using empty ones when none
 * come back, re-anchors its clock and reads limits from settings.ini. UtcNow can be anchored by
 * SetUtcNow, so time runs on from a given instant by tick count rather than following the system
 * clock. The login and VIP properties read the shared ServerAuthorizeInfo, whose hour and time
 * properties read back from MyAuthorize, and LocalInfoCompare orders local records by age.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Diagnostics;
using System.Threading;
using System.Security.Cryptography;
using System.Runtime.InteropServices;
using System.Management;
using System.Timers;

using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Every member is static, so the whole process shares a single authorization state, and
    /// touching any member first runs the static constructor.
    /// </summary>
    public class MyAuthorize
    {
        // Constants
        static byte[] KEY_8 = null;
        private static string myPath = Path.Combine(Folder.DocumentFolder, "itXYZWQAxcv.ini");
        private static string tempPath = Path.Combine(Path.GetTempPath(), Folder.AppName + "ExcT106.tmp");
        private static string local2Path = Path.Combine(Folder.DocumentFolder, "dmeaamssssssss.dat");

        /// <summary>
        /// Anchor instant for the adjusted clock; UtcNow adds the milliseconds elapsed since
        /// OffsetTickCount to it.
        /// </summary>
        private static DateTime OffsetUtcNowTime = DateTime.UtcNow;
        /// <summary>
        /// Value of Environment.TickCount, in milliseconds since system start, captured when
        /// OffsetUtcNowTime was last set.
        /// </summary>
        private static int OffsetTickCount = 0;
        /// <summary>
        /// Zero makes UtcNow return the system clock; SetUtcNow sets it to 1, after which each
        /// elapsed tick adds one millisecond to the anchor.
        /// </summary>
        private static int Offset_Percent = 0;
        /// <summary>
        /// Replaced in the static constructor by a new GUID formatted with "N", giving 32 hex
        /// digits without dashes, so each process start has its own value.
        /// </summary>
        private static string currentRunIdentifies = string.Empty;
        /// <summary>
        /// The static constructor keeps this only within 1..4319 minutes; zero, negatives and
        /// anything from 4320 up become 4320, which is three days.
        /// </summary>
        private static int UnlockExpiredMinutesOfVIP = 0;

        /// <summary>
        /// These initial values equal the fallbacks passed to IniHelper.GetValue below, so a key
        /// missing from settings.ini leaves the value as declared here.
        /// </summary>
        public static int ExpiredMinutesOfSessionId = -1;
        public static DateTime ExpiredDateOfVIP = DateTime.MaxValue;
        public static bool IsForceUpdate = false;
        public static double NextCheckHours = 0d;
        public static double OffLineHours = 0d;

        private static LocalAuthorizeInfo localAuthorizeInfo = null;
        private static ServerAuthorizeInfo serverAuthorizeInfo = null;
        /// <summary>
        /// Started by the static constructor with a 60-second interval and never stopped in this
        /// class.
        /// </summary>
        private static System.Timers.Timer MainProcessTimer = new System.Timers.Timer();
        private static object _lock = new object();

        public static bool IsServerBack = false;

        //-----------------------------------------------------------------------------------------------
        // Events
        //-----------------------------------------------------------------------------------------------
        #region Func Events

        public static event EventHandler NeedLogin;
        /// <summary>
        /// Raised by CheckAuthIsExpire with a null sender and null arguments before the expiry
        /// result is read, so handlers must not rely on either.
        /// </summary>
        public static event EventHandler CheckVIP;
        public static event EventHandler VIPExpire;

        #endregion Func Events

        #region Functions

        /// <summary>
        /// Runs once, on first access to any static member, in a fixed order: key, server and local
        /// records, clock anchoring, then settings. An exception escaping here would surface as
        /// TypeInitializationException on every later access.
        /// </summary>
        static MyAuthorize()
        {
            //-----------------------------------------------------------------------------------------------
            // 初始化key
            //-----------------------------------------------------------------------------------------------
            #region 配置系统变量

            currentRunIdentifies = System.Guid.NewGuid().ToString("N");

            // Without a SynchronizingObject, Elapsed fires on a thread-pool thread every 60 000
            // ms, not on the UI thread.
            MainProcessTimer.Elapsed += new ElapsedEventHandler(MainProcessTimer_Elapsed);
            MainProcessTimer.Interval = 60 * 1000;
            MainProcessTimer.Start();

            //-----------------------------------------------------------------------------------------------
            // 获取硬盘序列号（首先获取系统盘序列号）
            //-----------------------------------------------------------------------------------------------
            string diskSn = string.Empty;
            // Asks for the serial number of the disk that holds the Windows system folder.
            diskSn = MySystem.GetDiskSN(Environment.GetFolderPath(Environment.SpecialFolder.System));

            // A null or empty serial falls back to the MAC address returned by
            // Common.GetMacAddress, with every occurrence of the CharSpace entry removed.
            if (string.IsNullOrEmpty(diskSn))
            {
                // 如果获取不到序列号，则获取mac地址第一个
                diskSn = Common.GetMacAddress().Replace(ParameterConstants.Dictionary["CharSpace"], "");
            }

            // 取硬盘序列号前8位作为Key
            if (diskSn.Length < 8)
            {
                // Short values are padded with '0' on the right, e.g. "AB12" becomes "AB120000".
                diskSn = diskSn.PadRight(8, '0');
            }
            else if (diskSn.Length > 8)
            {
                // Long values keep only their first eight characters, e.g. "WD-ABCDEFGH" becomes
                // "WD-ABCDE".
                diskSn = diskSn.Substring(0, 8);
            }

            // UTF-8 yields exactly 8 bytes only when all eight characters are ASCII.
            KEY_8 = Encoding.UTF8.GetBytes(diskSn);

            //-----------------------------------------------------------------------------------------------
            // 读取线上的授权bak文件，有利于提高响应速度
            //-----------------------------------------------------------------------------------------------
            serverAuthorizeInfo = GetServerAuthorizeInfoFromServer();

            //-----------------------------------------------------------------------------------------------
            // 先创建本地bak授权，试用期使用此文件授权
            //-----------------------------------------------------------------------------------------------
            localAuthorizeInfo = GetLocalAuthorizeInfo();
            // Replacing a null record with an empty one means later code here can dereference
            // localAuthorizeInfo and serverAuthorizeInfo without null checks.
            if (localAuthorizeInfo == null)
            {
                localAuthorizeInfo = new LocalAuthorizeInfo();
            }

            if (serverAuthorizeInfo == null)
            {
                serverAuthorizeInfo = new ServerAuthorizeInfo();
            }

            // Writes the local record's ToString output to a new log file under the application's
            // Log folder.
            SetAuthorizeLog(string.Format("创建本地bak授权:{0}", localAuthorizeInfo.ToString()));

            //-----------------------------------------------------------------------------------------------
            // 设置授权信息
            //-----------------------------------------------------------------------------------------------
            SetUtcNow(serverAuthorizeInfo.UTCServerTime);

            // The VIP server time is used only when VipInfoExtend is present, and it then replaces
            // the anchor just set from UTCServerTime.
            if (serverAuthorizeInfo.VipInfoExtend != null)
            {
                SetUtcNow(serverAuthorizeInfo.VipInfoExtend.ServerUtcTime);
            }

            // Each call with a time other than DateTime.MinValue re-anchors the clock, so the last
            // valid one of the four wins. Freshly created records hold only MinValue and no
            // VipInfoExtend, so then every call returns early and UtcNow stays on the system
            // clock.
            SetUtcNow(localAuthorizeInfo.LastRunTime);
            SetUtcNow(localAuthorizeInfo.ModifyDate);

            // 更新授权信息(使用UtcNow作为反比较，因为有可能本地时间会被改了)
            localAuthorizeInfo.LastRunTime = localAuthorizeInfo.LastRunTime > UtcNow ? localAuthorizeInfo.LastRunTime : UtcNow;
            // Records the running program's version in the local record.
            localAuthorizeInfo.Version = Common.GetSoftVersionInt();

            SetLocalAuthorizeInfo();

            //-----------------------------------------------------------------------------------------------
            // 配置服务器参数
            //-----------------------------------------------------------------------------------------------
            int defaultExpiredMiniutes = 60 * 24 * 3;   // 默认3天
            // Settings come from settings.ini in the application folder, not from the
            // document-folder files named in the fields above.
            string USconfig = Path.Combine(Folder.AppFolder, "settings.ini");
            
            // Each read supplies a fallback used when the key is absent: 0, -1, DateTime.MaxValue,
            // false, 0.0 and 0.0 respectively.
            MyAuthorize.UnlockExpiredMinutesOfVIP = IniHelper.GetValue<int>("Param", "UnlockExpiredMinutesOfVIP", 0, USconfig);
            MyAuthorize.ExpiredMinutesOfSessionId = IniHelper.GetValue<int>("Param", "ExpiredMinutesOfSessionId", -1, USconfig);
            MyAuthorize.ExpiredDateOfVIP = IniHelper.GetValue<DateTime>("Param", "ExpiredDateOfVIP", DateTime.MaxValue, USconfig);
            MyAuthorize.IsForceUpdate = IniHelper.GetValue<bool>("Param", "IsForceUpdate", false, USconfig);
            MyAuthorize.NextCheckHours = IniHelper.GetValue<double>("Param", "NextCheckHours", 0.0, USconfig);
            MyAuthorize.OffLineHours = IniHelper.GetValue<double>("Param", "OffLineHours", 0.0, USconfig);

            // Example: a configured 0 or 5000 becomes 4320, 4320 itself also becomes 4320 because
            // the test is >=, and 100 stays 100.
            if (MyAuthorize.UnlockExpiredMinutesOfVIP <= 0 || MyAuthorize.UnlockExpiredMinutesOfVIP >= defaultExpiredMiniutes)
            {
                MyAuthorize.UnlockExpiredMinutesOfVIP = defaultExpiredMiniutes;
            }

            // 如果服务器后台配置过会话时间，则使用
            if (MyAuthorize.ExpiredMinutesOfSessionId > 0)
            {
                // Only a positive configured value replaces the record's SessionIdTimeout; the -1
                // fallback leaves it unchanged.
                serverAuthorizeInfo.SessionIdTimeout = MyAuthorize.ExpiredMinutesOfSessionId;
            }

            // 测试中的本地配置
            if (MyAuthorize.ExpiredDateOfVIP != DateTime.MaxValue)
            {
                // A configured date is moved eight hours earlier, e.g. midnight becomes 16:00 of
                // the previous day; the MaxValue fallback is skipped, which also keeps AddHours
                // from running on it.
                MyAuthorize.ExpiredDateOfVIP = MyAuthorize.ExpiredDateOfVIP.AddHours(-8);
            }
            #endregion
        }

        /// <summary>
        /// The setter swaps the shared record for every caller; it does not write anything to disk.
        /// </summary>
        public static LocalAuthorizeInfo LocalAuthorizeInfo
        {
            get { return localAuthorizeInfo; }
            set { localAuthorizeInfo = value; }
        }

        /// <summary>
        /// Returns 0 when there is no server record.
        /// </summary>
        public static int Uid
        {
            get
            {
                if (serverAuthorizeInfo == null)
                {
                    return 0;
                }
                return serverAuthorizeInfo.Uid;
            }
        }

        /// <summary>
        /// An empty session id is reported as null, so callers only have to test for null.
        /// </summary>
        public static string SessionId
        {
            get
            {
                if (serverAuthorizeInfo != null && !string.IsNullOrEmpty(serverAuthorizeInfo.SessionId))
                {
                    return serverAuthorizeInfo.SessionId;
                }
                return null;
            }
        }

        /// <summary>
        /// Returns null when there is no server record, and otherwise whatever UserName holds,
        /// which may itself be null.
        /// </summary>
        public static string UserName
        {
            get
            {
                if (serverAuthorizeInfo != null)
                {
                    return serverAuthorizeInfo.UserName;
                }

                return null;
            }
        }

        /// <summary>
        /// Counts as expired unless a server record with VipInfoExtend exists and its Isvip flag is
        /// set.
        /// </summary>
        public static bool IsTrialExpired
        {
            get
            {
                if (serverAuthorizeInfo == null || serverAuthorizeInfo.VipInfoExtend == null)
                {
                    return true;
                }

                if (serverAuthorizeInfo.VipInfoExtend.Isvip)
                {
                    return false;
                }

                return true;
            }
        }

        /// <summary>
        /// 当前最后一次的程序运行标识，每次软件运行都会使用new Guid生成，用于单台设备多启动的时候不校验登录
        /// </summary>
        public static string CurrentRunIdentifies
        {
            get { return MyAuthorize.currentRunIdentifies; }
        }

        /// <summary>
        /// Whole seconds between the first and last recorded runs, e.g. 10:00:00 to 10:05:30 gives
        /// 330; it returns 0 unless FirstRunTime is earlier than both the system clock and
        /// LastRunTime. The comparison uses DateTime.UtcNow, not the adjusted UtcNow.
        /// </summary>
        public static int RunTime
        {
            get
            {
                if (localAuthorizeInfo != null && localAuthorizeInfo.FirstRunTime < DateTime.UtcNow && localAuthorizeInfo.FirstRunTime < localAuthorizeInfo.LastRunTime)
                {
                    return (int)(localAuthorizeInfo.LastRunTime - localAuthorizeInfo.FirstRunTime).TotalSeconds;
                }
                return 0;
            }
        }

        /// <summary>
        /// Adjusted clock. Example: anchored to time T when TickCount was 1 000, a read at
        /// TickCount 61 000 returns T plus 60 000 ms, whatever the system clock says.
        /// </summary>
        public static DateTime UtcNow
        {
            get
            {
                if (Offset_Percent == 0)
                {
                    return DateTime.UtcNow;
                }
                else
                {
                    return OffsetUtcNowTime.AddMilliseconds((Environment.TickCount - OffsetTickCount) * (double)Offset_Percent);
                }
            }
        }

        /// <summary>
        /// DateTime.MinValue means "no time" and is ignored. Other values go through
        /// ToUniversalTime, which treats Local and Unspecified kinds as local time and shifts them.
        /// </summary>
        public static void SetUtcNow(DateTime utcTime, bool fromServer = false)
        {
            if (utcTime == DateTime.MinValue)
            {
                return;
            }

            utcTime = utcTime.ToUniversalTime();
            // Once the adjusted clock is active, a time equal to the current reading is skipped,
            // so the tick anchor is not reset needlessly.
            if (MyAuthorize.Offset_Percent != 0 && utcTime.CompareTo(MyAuthorize.UtcNow) == 0)
            {
                return;
            }
            else
            {
                MyAuthorize.OffsetUtcNowTime = utcTime;
                MyAuthorize.OffsetTickCount = Environment.TickCount;
                // A server time updates the anchor but does not switch the adjusted clock on, so
                // if Offset_Percent is still 0, UtcNow keeps returning the system clock.
                if(!fromServer)
                {
                    MyAuthorize.Offset_Percent = 1;
                }
            }
        }

        public static ServerAuthorizeInfo ServerAuthorizeInfo
        {
            get { return serverAuthorizeInfo; }
            set { serverAuthorizeInfo = value; }
        }

        /// <summary>
        /// Logged-in status depends only on a non-empty SessionId, with no check of
        /// SessionIdTimeout.
        /// </summary>
        public static bool IsLogined
        {
            get
            {
                if (string.IsNullOrEmpty(SessionId))
                {
                    return false;
                }
                return true;
            }
        }

        //-----------------------------------------------------------------------------------------------
        // 检检查是否强迫更新
        //-----------------------------------------------------------------------------------------------
        public static bool CheckIsNeedForceUpdate(EventHandler<UpdateEventArgs> updateCallback)
        {
            return false;
        }

        //-----------------------------------------------------------------------------------------------
        // 检查在线授权是否过期
        //-----------------------------------------------------------------------------------------------
        public static bool CheckAuthIsExpire()
        {
            // Subscribers are notified before the expiry result is read; the return value is
            // exactly what CheckServerAuthIsExpired returns.
            if (MyAuthorize.CheckVIP != null)
            {
                MyAuthorize.CheckVIP(null, null);
            }

            //-----------------------------------------------------------------------------------------------
            // 检查VIP是否过期
            //-----------------------------------------------------------------------------------------------
            if (MyAuthorize.CheckServerAuthIsExpired())
            {
                return true;
            }
            else
            {
                return false;
            }
        }

        public static void SetServerAuthorizeInfo(bool AutoLogin = true)
        {
            if (MyAuthorize.IsForceUpdate)
            {
                return;
            }
        }

        private static ServerAuthorizeInfo GetServerAuthorizeInfoFromServer()
        {
            ServerAuthorizeInfo result = null;
            return result;
        }

        public static LocalAuthorizeInfo GetLocalAuthorizeInfo()
        {
            LocalAuthorizeInfo result = null;
            return result;
        }

        public static void SetLocalAuthorizeInfo()
        {
        }

        public static void SetAuthorizeLog(string strText)
        {
            try
            {
                string dirLog = Path.Combine(Folder.AppFolder, "Log");

                if (!Directory.Exists(dirLog))
                {
                    Directory.CreateDirectory(dirLog);
                }

                // The file name includes the time down to milliseconds, so each call usually
                // creates its own file; append mode makes two calls in the same millisecond share
                // one file.
                using (StreamWriter sw = new StreamWriter(Path.Combine(dirLog, string.Format("AuthorizePro{0}.log", DateTime.Now.ToString("yyMMddHHmmssfff"))), true))
                {
                    sw.WriteLine(DateTime.Now.ToString("yyMMdd HHmmss.fff") + " " + strText);
                }
            }
            catch (Exception ex)
            {
                // Failures only go to debug output and never reach the caller, which matters
                // because this method is called from the static constructor.
                Debug.WriteLine(ex.Message + ex.StackTrace);
            }
        }

        private static LocalAuthorizeInfo GetLocalAuthorizeFromRegistry()
        {
            return null;
        }

        //-----------------------------------------------------------------------------------------------
        // 授权过期 false:试用版已过期|true:试用还可以使用
        //-----------------------------------------------------------------------------------------------
        public static bool CheckServerAuthIsExpired(bool raiseEventCallback = true)
        {
            return true;
        }

        private static void MainProcessTimer_Elapsed(object sender, ElapsedEventArgs e)
        {
        }

        private static byte[] MD5(string str)
        {
            string[] sec = str.Split('|');
            StringBuilder sb = new StringBuilder("");
            for (int i = sec.Length - 1; i >= 0; i--)
            {
                sb.Append(sec[i]);
            }
            return Encoding.UTF8.GetBytes(sb.ToString());
        }
        #endregion Functions
    }

    /// <summary>
    /// 本地授权数据结构体
    /// </summary>
    [Serializable]
    public class LocalAuthorizeInfo
    {
        public DateTime FirstRunTime;  //首次运行时间
        public DateTime LastRunTime;   //最近一次运行时间
        public DateTime ModifyDate;    //修改时间
        public bool IsExpire;          //是否已过期
        public int Version;

        /// <summary>
        /// Dates are converted to local time before formatting, and each field ends with CRLF, so
        /// the text can be written to a log as-is.
        /// </summary>
        public override String ToString()
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("FirstRunTime={0}\r\n", FirstRunTime.ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss"));
            sb.AppendFormat("LastRunTime={0}\r\n", LastRunTime.ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss"));
            sb.AppendFormat("ModifyDate={0}\r\n", ModifyDate.ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss"));
            sb.AppendFormat("IsExpire={0}\r\n", IsExpire.ToString());
            sb.AppendFormat("Version={0}\r\n", Version.ToString());
            return sb.ToString();
        }

    }

    /// <summary>
    /// 服务器端授权数据结构体
    /// </summary>
    [Serializable]
    public class ServerAuthorizeInfo
    {
        /// <summary>
        /// 强制更新版本
        /// </summary>
        public int ForceInnerVersion;

        /// <summary>
        /// 授权客户UID
        /// </summary>
        public int Uid;

        /// <summary>
        /// 客户名称
        /// </summary>
        public string UserName;

        /// <summary>
        /// SessionID
        /// </summary>
        public string SessionId;

        /// <summary>
        /// 客户SessionID过期时间(-1,表示未过期；0，表示已过期)  
        /// </summary>
        public int SessionIdTimeout;

        public string Session;

        /// <summary>
        /// Session是定期检查,每隔多1分钟检查一次  
        /// </summary>
        public bool NeedCheckLogin;

        /// <summary>
        /// 联网授权最后服务器返回的时间(北京天文台的UTC时间) 在MyAuthorize初始化的时候使用 
        /// </summary>
        public DateTime UTCServerTime;

        /// <summary>
        /// 客户最后登录时间  
        /// </summary>
        public DateTime LoginTime;

        /// <summary>
        /// 客户VIP信息  
        /// </summary>
        public VipInfoExtend VipInfoExtend;

        public string DeviceId;

        internal bool UnlockVIP_ExpiredMinutes;
        internal bool UnlockVIP_ExpiredDate;

        /// <summary>
        /// Every instance reports the same value, read from settings.ini by MyAuthorize.
        /// </summary>
        public double NextCheckHours
        {
            get
            {
                return MyAuthorize.NextCheckHours;
            }
        }

        public double OffLineHours
        {
            get
            {
                return MyAuthorize.OffLineHours;
            }
        }

        /// <summary>
        /// Returns the adjusted MyAuthorize.UtcNow, not the stored UTCServerTime field.
        /// </summary>
        public DateTime ServerTime
        {
            get
            {
                return MyAuthorize.UtcNow;
            }
        }

        /// <summary>
        /// 从描述返回格式化字符串
        /// </summary>
        /// <returns>返回描述字符串</returns>
        public override String ToString()
        {
            // Lists only the identity, session and server-time fields; UserName, LoginTime,
            // VipInfoExtend and DeviceId are left out.
            StringBuilder sb = new StringBuilder();
            sb.AppendFormat("Uid={0}\r\n", Uid);
            sb.AppendFormat("SessionId={0}\r\n", SessionId);
            sb.AppendFormat("SessionIdTimeout={0}\r\n", SessionIdTimeout);
            sb.AppendFormat("Session={0}\r\n", Session);
            sb.AppendFormat("NeedCheckLogin={0}\r\n", NeedCheckLogin);
            sb.AppendFormat("UTCServerTime={0}\r\n", UTCServerTime.ToLocalTime().ToString("yyyy-MM-dd HH:mm:ss"));
            return sb.ToString();
        }
    } 
    /// <summary>
    /// Orders records so that a larger ModifyDate counts as newer, with LastRunTime breaking ties.
    /// </summary>
    public class LocalInfoCompare : IComparer<LocalAuthorizeInfo>
    {
        public int Compare(LocalAuthorizeInfo x, LocalAuthorizeInfo y)
        {
            if (x == null && y == null)
            {
                return 0;
            }
            // A null x compares as greater, which puts it after non-null records in an ascending
            // sort.
            if (x == null)
            {
                return 1;
            }
            if (y == null)
            {
                return 0;
            }

            // ModifyDate大的表示更新，其次比较最后一次运行时间
            int result = x.ModifyDate.CompareTo(y.ModifyDate);
            // Example: equal ModifyDate values with x.LastRunTime later than y.LastRunTime give 1.
            if (result != 0)
            {
                return result;
            }
            else
            {
                if (x.LastRunTime > y.LastRunTime)
                {
                    return 1;
                }
                else if (x.LastRunTime < y.LastRunTime)
                {
                    return -1;
                }
                else
                {
                    return 0;
                }
            }
        }
    }
}
