using System;
using System.Collections.Generic;
using System.Threading;

namespace iWechatAssistant
{
    public partial class SelfAccreditHelper
    {
        /// <summary>
        /// Account folder this helper works on; kept per instance so several accounts can be
        /// handled side by side.
        /// </summary>
        private string m_AccountFolder;
        private string m_DeviceUDID;
        public string mStrBackupkey;
        
        private Thread m_tDoSelfAccredit;
        
        #region Backup Wechat
        private string m_strCurrentSelectPath;
        private string m_strWeChatPath;
        private WechatAccInfo m_waInfo;
        private string mStrWechatContactPath;
        private EventHandler<SelfAccreditEventArgs> m_SelfAccreditHandler;
        private string m_strBackupPath;
        /// <summary>
        /// Instances keyed by string; the static constructor makes lookups ignore case, so keys
        /// differing only in letter case map to one helper.
        /// </summary>
        private static Dictionary<string, SelfAccreditHelper> m_lstInstance;
        private bool m_hasStopWork;
        /// <summary>
        /// Shared lock object for the static instance table; created once in the static
        /// constructor, before any instance exists.
        /// </summary>
        private static object m_objLock;
        private string m_strConfigPath;
        private string m_strUDID;
        private bool m_blnIsDisposed;
        #endregion
        
        /// <summary>
        /// The native export uses the C calling convention, so the caller clears the stack.
        /// Changing this to StdCall would unbalance the stack on every call. The path is relative
        /// to the working directory, not the executable.
        /// </summary>
        [System.Runtime.InteropServices.DllImport(".\\IncludeDlls\\CWeHelp.dll", CallingConvention=System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern  int StartWeHelpWork(System.IntPtr hIosConnection, int iosLncomingPort, string iosPhoneName, System.IntPtr hMobileWeChat, int forceKillWeChatAndGetAuthenticationMessage, string authenticationMessageOutPcPath, string iosWeChatPath, int WinOrMacPath, SelfAccreditHelper.WXBackupKeyCB pWeChatUserCallback, SelfAccreditHelper.WXContactCB pContactPathCallback, SelfAccreditHelper.WXLogCB pLogInfoCallback);
        /// <summary>
        /// Runs once before first use of the type, so the table and lock are never null when
        /// GetInstance runs.
        /// </summary>
        static SelfAccreditHelper()
        {
            m_lstInstance = new Dictionary<string, SelfAccreditHelper>(StringComparer.InvariantCultureIgnoreCase);
            m_objLock = new object();
        }
        
        #region Backup Wechat Function
        /// <summary>
        /// Stores the selected path, account info and app path as given; nothing is checked or
        /// copied here.
        /// </summary>
        public SelfAccreditHelper(string strCurrentSelectPath, WechatAccInfo CurrentWAInfo, string strWechatPath)
        {
            this.m_strCurrentSelectPath = strCurrentSelectPath;
            this.m_waInfo = CurrentWAInfo;
            this.m_strWeChatPath = strWechatPath;
        }
        
        public static SelfAccreditHelper GetInstance(string strCurrentSelectPath, WechatAccInfo CurrentWAInfo, string strWechatPath)
        {
            return null;
        }
        
        public event EventHandler<SelfAccreditEventArgs> SelfAccreditHandler {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            add {
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            remove {
            }
        }
        
        public void Dispose()
        {
        }
        
        protected virtual void Dispose(bool disposing)
        {
        }
        
        #region Callback p0.
        /// <summary>
        /// Receives the backup key from native code as a pointer plus a byte length. The memory
        /// belongs to the native side and is only valid during the callback.
        /// </summary>
        private void WXBackupKeyEvent(IntPtr data, int len)
        {
        }
        #endregion Callback p0.
        
        #region Callback p1.
        /// <summary>
        /// Receives the contact path from native code; len comes from the native side alongside the
        /// string.
        /// </summary>
        private void WXContactPathEvent(string strPath, int len)
        {
        }
        #endregion Callback p1.
        
        #region Callback p2.
        private void WXLogEvent(string strInfo, int len)
        {
        }
        #endregion Callback p2.
        
        /// <summary>
        /// intOnlyContact defaults to 0; the native call takes ints rather than bools for its
        /// flags.
        /// </summary>
        public void SWeHelpWork(int intOnlyContact = 0)
        {
        }
        
        private void DoSelfAccredit(object o)
        {
        }
        #endregion Backup Wechat Function
        
        private int Launch(string iphonename, string strBackupData, string strdataBakPath, int intNeedKey)
        {
            return 0;
        }
        
        private string ReadWeChatID(bool NeedKey)
        {
            return null;
        }
        private void OnSelfAccredit(SelfAccreditEventArgs e)
        {
        }
    }
}
