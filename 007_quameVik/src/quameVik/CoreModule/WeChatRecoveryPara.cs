/*
 * Holds the inputs and outputs of one recovery run as public fields: several database file paths,
 * a folder path, a password, user and device names, and collections of chat and friend records.
 * The class is exposed to COM. Its constructor sets every string field to empty, so none of them
 * starts as null.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule
{
    [ComVisible(true)]
    public class WeChatRecoveryPara
    {
        public string PathDB_MM;

        public string PathDB_MM_Shm;

        public string PathDB_MM_Wal;

        public string PathDB_Session;

        public string PathDB_Session_Shm;

        public string PathDB_Session_Wal;

        public string PathDB_Contact;

        public string PathIniFolder;

        public string Password;

        public string UserName;

        public string DeviceName;

        /// <summary>
        /// The constructor never creates this dictionary or DictDelFriendInfo, so both stay null
        /// until a caller assigns them.
        /// </summary>
        public Dictionary<string, List<SociaChatBase>> DictDelChatInfo;

        public Dictionary<string, WeChatFriendInfo> DictDelFriendInfo;

        public List<WeChatFriendInfo> ListExport;

        [MethodImpl(MethodImplOptions.NoInlining)]
        public WeChatRecoveryPara()
        {
            PathDB_MM = string.Empty;
            PathDB_MM_Shm = string.Empty;
            PathDB_MM_Wal = string.Empty;
            PathDB_Session = string.Empty;
            PathDB_Session_Shm = string.Empty;
            PathDB_Session_Wal = string.Empty;
            PathDB_Contact = string.Empty;
            PathIniFolder = string.Empty;
            Password = string.Empty;
            UserName = string.Empty;
            DeviceName = string.Empty;
            // ListExport is the only collection created here, so it starts empty rather than null.
            ListExport = new List<WeChatFriendInfo>();
        }
    }
}
