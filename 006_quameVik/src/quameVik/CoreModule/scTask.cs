/*
 * Describes a scheduled script run: the script file, a begin and end time, repeat settings and the
 * devices it targets. Each device can have its own worker thread, and CheckIsRunning reports
 * whether any of them is still alive.
 */
using System;
using System.Collections.Generic;

using System.Threading;
using System.Collections.Generic;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 传入一个脚本路径，依次执行每个设备；路径数量可以执行很多次
    /// </summary>
    public partial class scTask : EventArgs, IDisposable
    {
        #region Variable

        //中文名称，辅助给用户看，可不写
        public string Name;

        public string ScriptPath;
        public DateTime BeginTime;
        public DateTime EndTime;
        /// <summary>
        /// Repeat limits and the repeat kind are stored as given; no code in this class checks
        /// their range.
        /// </summary>
        public long RepeatCount;
        public scRepeatType RepeatType;
        public long RepeatMinute;
        public long RepeatHour;
        public List<DayOfWeek> RepeatWeek; /// 星期几
        public List<scRepeatMonth> RepeatMonth; /// 每月重复
        public List<AirPlayDevice> ListDevice;
        public DateTime ModifyDate;

        //最后一次运行时间
        public DateTime LastRunTime;

        #endregion

        #region Fields

        //辅助变量
        internal string LogPath;

        public string Description;

        public scState State;

        //运行中的任务
        internal scActionInfo ScriptInfo;
        /// <summary>
        /// Flag kept for the run loop; nothing in this class sets it.
        /// </summary>
        internal bool RepeatFinished;

        private object _lock;
        /// <summary>
        /// At most one thread per device, since it is keyed by AirPlayDevice; readers and writers
        /// should hold _lock while using it.
        /// </summary>
        private Dictionary<AirPlayDevice, Thread> WorkingThreads;

        #endregion

        #region Functions

        /// <summary>
        /// 检查任务是否正在运行中...
        /// </summary>
        /// <returns></returns>
        public bool CheckIsRunning()
        {
            // A null or empty table means nothing was started, so this returns before taking the
            // lock.
            if (WorkingThreads == null || WorkingThreads.Count == 0)
                return false;

            // Enumeration runs under _lock so that writers using the same lock cannot change the
            // table mid-loop.
            lock (_lock)
            {
                foreach (var kvp in WorkingThreads)
                {
                    // Null entries and finished threads count as not running; one live thread is
                    // enough to return true.
                    if (kvp.Value != null && kvp.Value.IsAlive)
                        return true;
                }
            }
            return false;
        }

        /// <summary>
        /// 每次循环控制方法
        /// </summary>
        /// <param name="e"></param>
        private void BackGroundWorker(object e)
        {
        }

        #region CheckIsToEnd...

        // 检查是否到结束时间了->true
        private bool CheckIsToEnd()
        {
            return false;
        }

        // 检查是否到结束次数了
        private bool CheckIsToEnd2()
        {
            return false;
        }

        #endregion

        public void Start()
        {
        }

        public void Start(bool blnRestart)
        {
        }

        public void Stop()
        {
        }

        #endregion

        public void Dispose()
        {

        }

    }


}
