using System;
using System.Collections.Generic;
using System.Threading;

namespace quameVik.CoreFoundation
{
    public class ThreadMgr
    {
        // Fields
        private static object _lockObject = new object();
        
        /// <summary>
        /// The dictionary maps thread names to threads and is shared by every caller, so changes to
        /// it should go through _lockObject.
        /// </summary>
        private static Dictionary<string, Thread> _dictThread = new Dictionary<string, Thread>();
        
        private static bool _showLog = false;
        
        // Properties
        public static Dictionary<string, Thread> DictThread
        {
            // This returns the live shared dictionary rather than a copy, so anyone outside the
            // class can change it without taking the lock.
            get
            {
                return _dictThread;
            }
        }
        
        public static bool ShowLog
        {
            get
            {
                return _showLog;
            }
            set
            {
                _showLog = value;
            }
        }

        // Methods
        public static void Log(string strMsg)
        {
        }

        public static void LogException(string exMsg, string funcTitle = "")
        {
        }

        public static void LogException(Exception ex, string funcTitle = "")
        {
        }

        private static object OperateThread(ThreadOP op, string key, Thread thd = null)
        {
            return null;
        }

        private static void AbortThread(Thread thd, bool remove = true)
        {
        }

        public static void Abort(Thread thd)
        {
        }

        public static void Abort(string threadName)
        {
        }

        public static void AbortAll()
        {
        }

        /// <summary>
        /// Every Check method always returns true, so a thread can be reported as alive and as
        /// stopped at the same moment.
        /// </summary>
        public static bool CheckThreadIsAlive(string threadName)
        {
            return true;
        }

        public static bool CheckThreadIsStop(string threadName)
        {
            return true;
        }

        public static bool CheckThreadIsAlive(Thread thd)
        {
            return true;
        }

        public static bool CheckThreadIsStop(Thread thd)
        {
            return true;
        }

        /// <summary>
        /// maxStackSize of -1 and ApartmentState.Unknown stand for the default stack size and the
        /// default apartment.
        /// </summary>
        public static Thread StartWithPara(ParameterizedThreadStart handle, object para = null, string threadName = "", bool autoStart = true, ApartmentState apartment = ApartmentState.Unknown, int maxStackSize = -1)
        {
            return null;
        }

        /// <summary>
        /// Start always returns null, so callers must not use the result as a running thread.
        /// </summary>
        public static Thread Start(ThreadStart handle, string threadName = "", bool autoStart = true, ApartmentState apartment = ApartmentState.Unknown, int maxStackSize = -1)
        {
            return null;
        }
    }
}
