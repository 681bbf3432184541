using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SQLite3;
using System.IO;

namespace iWechatAssistant
{
    /// <summary>
    /// Access to one account's encrypted chat database: the talk list, media records and backup
    /// settings.
    /// </summary>
    public class WechatHeplerDB
    {
        private string mAccountFolder;
        private string mAccountPwd;
        private string mMediaFilePath;
        /// <summary>
        /// A single SQLite connection per instance; m_objDBLock is kept to serialize use of it
        /// across threads.
        /// </summary>
        private SQLiteConnection sqldbConnection;
        private static object m_objLock;
        private static WechatHeplerDB m_ICDataBase;
        private static EventHandler<GetTalkListEventArgs> m_GetTalkListHandler;
        private static EventHandler<EventArgs> m_OccupiedHandler;
        /// <summary>
        /// Instances keyed by a string with case-insensitive comparison, so paths that differ only
        /// in letter case share one entry.
        /// </summary>
        private static Dictionary<string, WechatHeplerDB> m_htICDBInstanace;
        /// <summary>
        /// Separate from m_objLock so that creating a database instance does not block other static
        /// work.
        /// </summary>
        private static object m_objCreateDB;
        /// <summary>
        /// Public and writable by any caller; it holds a file length in whatever unit the media
        /// readers set.
        /// </summary>
        public int FileLength_;
        private readonly object m_objDBLock;
        
        public static event EventHandler<GetTalkListEventArgs> GetTalkListHandler {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            add {
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            remove {
            }
        }
        
        public static event EventHandler<EventArgs> OccupiedHandler {
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            add {
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
            remove {
            }
        }
        
        /// <summary>
        /// Runs before first use, so the locks and the instance table always exist before
        /// GetInstance is called.
        /// </summary>
        static WechatHeplerDB()
        {
            m_objLock = new object();
            m_ICDataBase = null;
            m_htICDBInstanace = new Dictionary<string, WechatHeplerDB>(StringComparer.InvariantCultureIgnoreCase);
            m_objCreateDB = new object();
        }
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public static WechatHeplerDB GetInstance(string strAccountFolder, string strAccountPwd, string strMediaFilePath)
        {
            return null;
        }
        
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        public WechatHeplerDB(string strAccountFolder, string strAccountPwd, string strMediaFilePath)
        {
        }
        
        private void InitDBtCToLC()
        {
        }
        
        /// <summary>
        /// Takes the folder and password, so the key matches the one used to open the connection.
        /// </summary>
        public void CloseDBConnection(string strAccountFolder, string strAccountPwd)
        {
        }
        
        public Dictionary<string, WechatTalk> GetTalkList(WechatAccInfo waInfo)
        {
            return null;
        }
        
        /// <summary>
        /// 聊天消息
        /// </summary>
        private void NewDealTalkMsg(Dictionary<string, WechatTalk> dicTalkList, WechatTalk wechatTalk,
            string tableName, WeChatTalkDB wctdb, string localMediaFolder)
        {
        }
        
        /// <summary>
        /// 联系人头像
        /// </summary>
        private void DealFriendProfileImage(Dictionary<string, WechatTalk> dicTalkList, WechatTalk wechatTalk,
            WechatAccInfo wechatAccInfo)
        {
        }
        
        private void DealFriendAreaInfo(Dictionary<string, WechatTalk> dicTalkList, WechatTalk wechatTalk)
        {
        }
        
        /// <summary>
        /// mapKey is set to 0 before anything else, so callers always get a defined value even when
        /// no stream is returned.
        /// </summary>
        private MemoryStream GetMediaDataTable(DataTable dtRecords, out int mapKey)
        {
            mapKey = 0;
            return null;
        }
        
        /// <summary>
        /// Both out values start at 0, so a null return leaves mapKey and fileLen at zero rather
        /// than unset.
        /// </summary>
        private FileStream GetMediaFileStream(DataTable dtRecords, string strType, out int mapKey, out int fileLen)
        {
            mapKey = 0;
            fileLen = 0;
            return null;
        }
        
        /// <summary>
        /// intMapKey is always assigned, as the language requires for out parameters; 0 is the
        /// value when no record is found.
        /// </summary>
        public string GetMediaRecode(string strMediaName, byte[] aryBuffer, out int intMapKey)
        {
            intMapKey = 0;
            return null;
        }
        
        private MemoryStream GetStreamData(DataTable dtRecords, int index)
        {
            return null;
        }
        
        /// <summary>
        /// Reads dataLen bytes for the given mapKey and chunk index.
        /// </summary>
        private byte[] GetStreamByte(string mapKey, int dataLen, int index)
        {
            return null;
        }
        
        #region Getdb Wechatconfig
        /// <summary>
        /// Reads the backup settings stored in the database; returns null when none are available.
        /// </summary>
        public BackConfigInfo GetWechatConfig()
        {
            return null;
        }
        #endregion
    }
}
