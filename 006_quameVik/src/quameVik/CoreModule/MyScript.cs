/*
 * Holds the data of a recorded script: single actions, including touch points and copied keyboard
 * events, are grouped in an scActionInfo together with device and computer screen sizes and
 * version requirements. A comparer orders scripts by modification time. MyScript keeps static
 * tables from devices and file paths to loaded scripts, and on first use sets its paths before
 * calling Reload.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;


using System.IO;
using System.Threading;

using quameVik.CoreFoundation;
using System.ServiceProcess;

namespace quameVik.CoreModule
{
    #region scActionPoint

    public class scActionPoint
    {
        public EventButton Button;
        public EventTouch TouchType;

        public Point TouchLocation;
    }

    #endregion

    #region scActionKey

    public class scActionKey
    {
        public EventKeyboard KeyType;
        /// <summary>
        /// 设置不级联的KEY
        /// </summary>
        public scEventKeyArgs KeyEvent;
    }

    /// <summary>
    /// A writable copy of a keyboard event, so it can be stored in a script after the original
    /// KeyEventArgs is gone.
    /// </summary>
    public class scEventKeyArgs : EventArgs
    {

        public bool Alt;
        public bool Control;
        public Keys KeyCode;
        public int KeyValue;
        public Keys KeyData;
        public Keys Modifiers;
        public bool Shift;
        public string TextInput;
        public scEventKeyArgs()
        {

        }

        /// <summary>
        /// Copies every key and modifier field from the framework event; TextInput starts empty
        /// because KeyEventArgs carries no text.
        /// </summary>
        public scEventKeyArgs(KeyEventArgs arg)
        {
            Alt = arg.Alt;
            Control = arg.Control;
            KeyCode = arg.KeyCode;
            KeyValue = arg.KeyValue;
            KeyData = arg.KeyData;
            Modifiers = arg.Modifiers;
            Shift = arg.Shift;
            TextInput = string.Empty;
        }
    }

    #endregion

    /// <summary>
    /// 脚本动作
    /// </summary>
    public partial class scActionItem : EventArgs
    {

        public scActionType Key;

        /// <summary>
        /// Untyped payload kept next to Key; callers must cast it to whatever type was stored.
        /// </summary>
        public object Value;

        internal int Index;
        internal Point Location;
        internal int Duration;

        public scActionItem() { }

        public scActionItem(scActionType key)
        {
            Key = key;
        }

        public scActionItem(scActionType key, object value)
        {
            Key = key;
            Value = value;
        }
    }

    /// <summary>
    /// 脚本动作主体
    /// </summary>
    public partial class scActionInfo : EventArgs
    {
        ///系统版本需求
        public string OSRequire;

        ///Demon版本需求
        public string DemonRequire;

        //设备屏幕大小
        public Size ScreenSizeOnDevice;

        //电脑显示路屏幕大小
        public Size ScreenSizeOnComputer;

        /// <summary>
        /// Actions in the order they are listed; null until assigned, since no constructor creates
        /// the list.
        /// </summary>
        public List<scActionItem> Actions;

        public DateTime Time;

        /// 脚本文件最后修改时间
        public DateTime ModifyDate;

        /// 脚本描述
        public string Description;

        internal string FilePath;
        internal Point CurrentLocation;
        internal DateTime LastRunTime;

    }

    #region scActionInfoComparer

    public class scActionInfoComparer : IComparer<scActionInfo>
    {
        #region IComparer<scActionInfo> 成员

        /// <summary>
        /// Explicit interface implementation: it is reachable only through
        /// IComparer&lt;scActionInfo&gt;, for example when an instance is passed to List.Sort.
        /// Ordering is by ModifyDate, then Time, and a null x compares as greater.
        /// </summary>
        int IComparer<scActionInfo>.Compare(scActionInfo x, scActionInfo y)
        {
            if (x == null && y == null)
                return 0;
            if (x == null)
                return 1;
            if (y == null)
                return 0;

            // ModifyDate大的，表示更新的时间
            int ret = x.ModifyDate.CompareTo(y.ModifyDate);
            if (ret != 0)
                return ret;
            else
            {
                // 其次比较Time
                if (x.Time > y.Time)
                    return 1;
                else if (x.Time < y.Time)
                    return -1;
                else
                    return 0;
            }
        }
        #endregion
    }

    #endregion

    #region MyScript

    public partial class MyScript
    {
        public static event EventHandler<scActionItem> AddAction;
        public static event EventHandler<scActionInfo> AddScript;

        public static string mDefaultScriptPath = string.Empty;

        /// <summary>
        /// Looks up a script by device using BluetoothDevice's own equality; a second Add with an
        /// equal key would throw.
        /// </summary>
        private static Dictionary<BluetoothDevice, scActionInfo> mDictDeviceScript = new Dictionary<BluetoothDevice, scActionInfo>();
        private static Dictionary<string, scActionInfo> mDictPathScript = new Dictionary<string, scActionInfo>();
        private static string mConfigPath = string.Empty;
        private static Thread mThreadScriptLoop;

        /// <summary>
        /// Path.Combine with an empty second part returns the first path unchanged, so these are
        /// just the document folder and the script directory. Both are set before Reload runs.
        /// </summary>
        static MyScript()
        {
            mConfigPath = Path.Combine(Folder.DocumentFolder, "");
            mDefaultScriptPath = Path.Combine(SettingCache.ScriptDir, "");
            Reload();
        }
    }

    #endregion
}
