/*
 * Holds application-wide static services: a task store, an update checker with its event data and
 * update details, and a table of web addresses. Each type's static constructor does its setup on
 * first use of that type. MyTask builds its task folder under Folder.DocumentFolder, calls Reload,
 * and runs its check once at once and then every 40 seconds. MyUpdate schedules a check once a
 * day. MyWebUrl sets its test flag from whether a file exists in Folder.AppFolder before LoadUrls
 * runs. System.Timers.Timer raises Elapsed on thread-pool threads, so timer handlers can overlap
 * calls made from other threads.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Timers;
using System.Runtime.CompilerServices;
using quameVik.CoreFoundation;
using quameVik.Device;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Orders scTask values for collections and sorts that take an IComparer&lt;scTask&gt;.
    /// </summary>
    public class scTaskComparer : IComparer<scTask>
    {
        /// <summary>
        /// Implemented explicitly, so it can be reached only through an IComparer&lt;scTask&gt;
        /// reference, not as a public method. It reports every pair as equal, so sorting with it
        /// gives no ordering between tasks.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        int IComparer<scTask>.Compare(scTask x, scTask y) { return 0; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public scTaskComparer() { }

        /// <summary>
        /// Calls the same helper that starts every static constructor in this file before the type
        /// is used.
        /// </summary>
        static scTaskComparer()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
        }
    }

    /// <summary>
    /// Keeps its whole state in static fields, so every part of the program shares one task set,
    /// one folder and one timer.
    /// </summary>
    public class MyTask
    {
        private static EventHandler<scTask> addTaskHandler;
        /// <summary>
        /// Uses the default comparer, which for string keys is ordinal and case-sensitive. Keys
        /// that differ only in letter case are stored as separate entries.
        /// </summary>
        private static Dictionary<string, scTask> tasks;
        /// <summary>
        /// Starts empty and gets its real value in the static constructor, before Reload runs.
        /// </summary>
        private static string taskFolder;
        private static Timer checkTimer;

        public static event EventHandler<scTask> AddTask
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add { }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove { }
        }

        /// <summary>
        /// Any exception thrown here, for example from Path.Combine when DocumentFolder is null,
        /// becomes a TypeInitializationException. After that, every later use of MyTask in the
        /// process fails.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static MyTask()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
            y9PjTNW3rcx1SeCbcKR.KHvKkEWnxThWyInMhbu.RISCBdWz10l3S();
            tasks = new Dictionary<string, scTask>();
            taskFolder = string.Empty;
            checkTimer = new Timer();
            // The interval is in milliseconds, so 40000.0 is a tick every 40 seconds. AutoReset is
            // left at its default, so the timer repeats until stopped.
            checkTimer.Interval = 40000.0;
            checkTimer.Elapsed += OnCheckTimerElapsed;
            checkTimer.Start();
            // Must come before Reload so that loading uses the real folder and not the empty
            // placeholder.
            taskFolder = Path.Combine(quameVik.CoreFoundation.Folder.DocumentFolder, clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(49784));
            // Loads stored tasks as soon as the type first comes into use, so callers see them
            // without an extra step.
            Reload();
            // Runs the check once now, instead of waiting 40 seconds for the first tick. The
            // handler must therefore accept a null sender and null event arguments.
            OnCheckTimerElapsed(null, null);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public MyTask() { }

        /// <summary>
        /// The body is empty, but calling any static member forces the static constructor to run
        /// first. Calling Init at startup therefore loads tasks and starts the timer at a known
        /// point.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Init() { }

        /// <summary>
        /// Called both by the timer on a thread-pool thread and directly from the static
        /// constructor, so it can run on different threads.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnCheckTimerElapsed(object sender, ElapsedEventArgs e) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnAddTask(object sender, scTask e) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnTaskAction(object sender, ActionArgs e) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool Run(scTask info) { return true; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static scTask Load(string taskPath) { return null; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Reload() { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool Save(scTask task) { return true; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SaveConfig(string taskPath) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool Delete(string taskPath) { return true; }

        public static List<scTask> ListTask
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }
    }

    /// <summary>
    /// Carries the hash address and the force flag, the same values HandleUpdateResult receives as
    /// hashUrl and force.
    /// </summary>
    public class UpdateEventArgs : EventArgs
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        public UpdateEventArgs() { }

        static UpdateEventArgs()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
        }

        public string HashUrl;
        public bool Force;
    }

    /// <summary>
    /// Holds the update state in static fields, so every caller sees the same latest version and
    /// flags.
    /// </summary>
    public class MyUpdate
    {
        private static EventHandler<UpdateEventArgs> updateCallbackHandler;
        /// <summary>
        /// Starts at DateTime.MinValue, which is earlier than any real check time.
        /// </summary>
        private static DateTime lastCheckTime;
        private static Timer checkTimer;
        private static string newestVersion;
        private static bool isNewestVersion;
        private static bool isForceUpdate;
        private static bool canShowRedDoc;

        public static event EventHandler<UpdateEventArgs> UpdateCallback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add { }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove { }
        }

        /// <summary>
        /// The fields are set before the timer starts, so the first tick sees defined defaults:
        /// isNewestVersion true, isForceUpdate false, canShowRedDoc true.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static MyUpdate()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
            y9PjTNW3rcx1SeCbcKR.KHvKkEWnxThWyInMhbu.RISCBdWz10l3S();
            lastCheckTime = DateTime.MinValue;
            checkTimer = null;
            newestVersion = string.Empty;
            isNewestVersion = true;
            isForceUpdate = false;
            canShowRedDoc = true;
            checkTimer = new Timer();
            // 8.64E+07 ms is 86,400,000 ms, which is 24 hours (86,400 s × 1000). The check repeats
            // once a day from when the type first comes into use.
            checkTimer.Interval = 8.64E+07;
            checkTimer.Elapsed += OnCheckTimerElapsed;
            checkTimer.Start();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public MyUpdate() { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnCheckTimerElapsed(object sender, ElapsedEventArgs e) { }

        /// <summary>
        /// Default parameter values are built into each call site, so calls that leave out
        /// autoUpdate pass false.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void CheckUpdate(bool showIsNewestVersionWindow, bool autoUpdate = false) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void StartCheckUpdate() { }

        /// <summary>
        /// Its signature fits WaitCallback, so it can be queued with ThreadPool.QueueUserWorkItem
        /// or used as a threading-timer callback.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void CheckUpdateThread(object state) { }

        /// <summary>
        /// Both flags have defaults here, unlike CheckUpdate, where showIsNewestVersionWindow must
        /// always be given.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void DoCheckUpdate(bool showIsNewestVersionWindow = true, bool autoUpdate = false) { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static Dictionary<object, object> GetUpdateParams() { return null; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void HandleUpdateResult(bool showIsNewestVersionWindow, bool autoUpdate, string version, string hashUrl, bool force) { }

        public static string NewestVersion
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { }
        }

        public static bool IsNewestVersion
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return true; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { }
        }

        public static bool IsForceUpdate
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return true; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { }
        }

        public static bool CanShowRedDoc
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return true; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { }
        }

        public static string PathHelper
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }
    }

    /// <summary>
    /// A data holder with public mutable fields. Version is a string and BuildVersion is a separate
    /// integer build number.
    /// </summary>
    public class UpdateDetail
    {
        [MethodImpl(MethodImplOptions.NoInlining)]
        public UpdateDetail() { }

        static UpdateDetail()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
        }

        public string Version;
        public int BuildVersion;
        public string Name;
        public string UpdateLog;
        public string HashIniUrl;
        public string DownloadHead;
        public bool Force;
    }

    /// <summary>
    /// Its state is static, so the test flag and the address table are shared by the whole process.
    /// </summary>
    public class MyWebUrl
    {
        private static bool isTest;
        private static Dictionary<string, string> urls;

        [MethodImpl(MethodImplOptions.NoInlining)]
        static MyWebUrl()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
            y9PjTNW3rcx1SeCbcKR.KHvKkEWnxThWyInMhbu.RISCBdWz10l3S();
            isTest = false;
            urls = new Dictionary<string, string>();
            // File.Exists returns false, without throwing, for a missing file, an invalid path or
            // a path the process cannot access. Any of those leaves the flag false.
            isTest = File.Exists(Path.Combine(quameVik.CoreFoundation.Folder.AppFolder, clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(25488)));
            // Runs after isTest is set, so anything LoadUrls does with IsTest sees the result of
            // the file check.
            LoadUrls();
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public MyWebUrl() { }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void LoadUrls() { }

        public static bool IsTest
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return true; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { }
        }

        /// <summary>
        /// All the address properties from here to the end are get-only. IsTest is the only
        /// property in this class with a setter.
        /// </summary>
        public static string PageUpgradeComputerSystem
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageBluetoothLowEnergy
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageUnfindDevice
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageWebSite
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageWebSiteRegister
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PagePurchaseVIP
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageUserCenter
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageHome
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageSupport
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageBluetoothFail
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageBLEProduct1
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageBLEProduct2
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageOpenAndroidUsbDebug
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PageForgotPwd
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PagePricing
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerFeedback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerLogin
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerUpdate
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerAutoClickWant
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerLoginOut
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerStartCheck
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerLastRunInfo
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerOperateStep
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerCheckStatus
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ServerTd
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ShareCodeNew
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string ShareCodeShare
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string TurnServer2
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string PushLB
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }

        public static string RcordoperatorLogs
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return null; }
        }
    }
}
