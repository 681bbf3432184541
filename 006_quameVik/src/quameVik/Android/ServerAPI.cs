/*
 * Holds the signed-in account and session as static state shared across the program, and runs
 * login, logout, friend loading and chat saving against AirServer.Instance. The static constructor
 * prepares MyApp and LocalDevice before any member is used. Login and logout run on background
 * threads. Failed logins are reported only through LoginCallback, with a Boolean as sender and a
 * CloseCode in the args; a successful login goes on to UpdateAndSetUserInfo.
 */
using System;
using System.Linq;
using System.Security.Cryptography;
using System.Threading;
using quameVik.CoreFoundation;

namespace quameVik.Android
{
    public partial class ServerAPI
    {
        #region Data
        /// <summary>
        /// This is the default when nothing sets RunType; MySocket.UrlOrigin resolves it to
        /// Origin2.
        /// </summary>
        private static RunType _runType = RunType.Dev2;
        private static string _account = string.Empty;
        private static string _pwd = string.Empty;
        private static string _uToken = string.Empty;
        private static string _uid = string.Empty;
        private static string _nickName = string.Empty;
        private static string _session = string.Empty;
        private static string _deviceID = string.Empty;
        private static AirAccountType _accountType = AirAccountType.Account;
        private static skLoginInfo _user = new skLoginInfo();
        #endregion Data

        #region Event
        /// <summary>登录回调
        /// </summary>
        public static EventHandler LoginCallback = null;
        /// <summary>登出回调
        /// </summary>
        public static EventHandler LogoutCallback = null;

        #endregion Event

        #region Property
        /// <summary>运行类型
        /// </summary>
        public static RunType RunType
        {
            get { return _runType; }
            set { _runType = value; }
        }

        /// <summary>账号
        /// </summary>
        public static String Account
        {
            get { return _account; }
            set { _account = value; }
        }

        /// <summary>密码
        /// </summary>
        public static String Pwd
        {
            get { return _pwd; }
            set { _pwd = value; }
        }

        /// <summary>Token
        /// </summary>
        public static String UToken
        {
            get { return _uToken; }
            set { _uToken = value; }
        }

        /// <summary>用户ID
        /// </summary>
        public static String UID
        {
            get { return _uid; }
            set { _uid = value; }
        }

        /// <summary>昵称
        /// </summary>
        public static String NickName
        {
            get { return _nickName; }
            set { _nickName = value; }
        }

        /// <summary>会话
        /// </summary>
        public static String Session
        {
            get { return _session; }
            set { _session = value; }
        }

        /// <summary>Pc的DeviceID
        /// </summary>
        public static String DeviceID
        {
            get { return _deviceID; }
            set { _deviceID = value; }
        }

        /// <summary>账户类型 最新登录的账户类型
        /// </summary>
        public static AirAccountType AccountType
        {
            get { return _accountType; }
            set { _accountType = value; }
        }

        /// <summary>登录的用户信息
        /// </summary>
        public static skLoginInfo User
        {
            get { return _user; }
            set { _user = value; }
        }

        /// <summary>本机设备信息
        /// </summary>       
        public static skDevice LocalDevice { get; private set; }
        #endregion Property

        #region Constructor
        /// <summary>
        /// Runs once, before the first use of any ServerAPI member. If MyApp.Init or the copy
        /// throws, the error is logged and LocalDevice stays null.
        /// </summary>
        static ServerAPI()
        {
            try
            {
                MyApp.Init(AES.PKey, false);
                LocalDevice = MyJson.Clone<skDevice>(MyApp.Current);
                // The local device is marked CastWin; OnPushCallback builds its own device with
                // CastMac | Win for the push restart.
                LocalDevice.device_type = skDeviceType.CastWin;
            }
            catch (Exception ex)
            {
                Common.LogException(ex, "ServerAPI init fail");
            }
        }
        #endregion Constructor

        #region Function
        /// <summary>
        /// Changes fields on the existing User object instead of replacing it, so code that already
        /// holds the reference sees the new token and ids. Account, UID and the other string
        /// properties are left untouched.
        /// </summary>
        public static void SetUser(quameVik.CoreModule.ServerAuthorizeInfo info, AirAccountType accountType = AirAccountType.Account)
        {
            AccountType = accountType;
            User.token = info.ServerToken;
            User.uid = info.UID;
            User.phone = info.Phone;
            User.nickname = info.NickName;
            User.email = info.Email;
        }

        public static void SetUser(string account, string uid, string session, string deviceID, string nickName, AirAccountType accountType = AirAccountType.Account)
        {
            AccountType = accountType;
            Account = account;
            // The uid argument fills both UToken and UID.
            UToken = uid;
            UID = uid;
            Session = session;
            DeviceID = deviceID;
            NickName = nickName;
        }
        #endregion Function

        #region Function AirServer
        /// <summary>Air账号登出
        /// </summary>
        public static void AirLogout()
        {
            // The account type is read before the thread starts, so a later change to AccountType
            // cannot switch which logout call this thread makes.
            AirAccountType type = ServerAPI.AccountType;
            Thread thread = new Thread(t =>
            {
                if (type == AirAccountType.Wechat)
                {
                    AirServer.Instance.PlatformLogout(AirPlatformType.wx.ToString());
                }
                else if (type == AirAccountType.Qq)
                {
                    AirServer.Instance.PlatformLogout(AirPlatformType.qq.ToString());
                }
                else
                {
                    AirServer.Instance.Logout();
                }
            })
            { IsBackground = true };
            // As a background thread it does not keep the process alive, and nothing waits for it
            // or reads the logout result.
            thread.Start();
        }

        /// <summary>Air账号登录 且尝试首次连接CenterOSS
        /// </summary>
        public static void AirLogin(String account, String pwd)
        {
            // Set on the calling thread before the login thread starts, so AirLogout called
            // afterward already sees the Account type.
            ServerAPI.AccountType = AirAccountType.Account;
            Thread thread = new Thread(AirLoginThread) { IsBackground = true };
            // The array order is the contract with AirLoginThread: index 0 is the account and
            // index 1 is the password.
            thread.Start(new String[] { account, pwd });
        }
        /// <summary>
        /// Maps the login reply to LoginCallback: INVALID_USER gives (true, Err_Account_Unknown),
        /// any other failure gives (false, Err_Account_Password), and enable other than Y gives
        /// (true, Err_Account_Disable). The callbacks run on whatever thread calls this method,
        /// which is a background thread when started by AirLogin.
        /// </summary>
        public static void AirLoginThread(Object state)
        {
            var currentLogin = (String[])state;
            ServerArgs<AirLogin> srvArgsLogin = AirServer.Instance.Login(currentLogin[0], currentLogin[1], AirProductType.CastWinXP.ToString());
            if (srvArgsLogin.Code == ResponseStatus.INVALID_USER)
            {
                ServerAPI.LoginCallback?.Invoke(true, new EventArgs<CloseCode>(CloseCode.Err_Account_Unknown));
            }
            else if (srvArgsLogin.Code != ResponseStatus.SUCCESS)
            {
                ServerAPI.LoginCallback?.Invoke(false, new EventArgs<CloseCode>(CloseCode.Err_Account_Password));
            }
            else if (srvArgsLogin.Record.enable != AirEnable.Y)
            {
                ServerAPI.LoginCallback?.Invoke(true, new EventArgs<CloseCode>(CloseCode.Err_Account_Disable));
            }
            else
            {
                Log.AirLog(String.Format("AirServer登录:{0}\r\nUserID:{1}", currentLogin[0], srvArgsLogin.Record.user_id));
                ServerAPI.UpdateAndSetUserInfo(srvArgsLogin);
            }
        }
        /// <summary>
        /// Returns true without any server call for a null or unsuccessful info. On INVALID_SESSION
        /// or SERVER_SESSION_TIMEOUT, it logs in once with uid and session as credentials and
        /// retries the team load once. A failed login or team load returns false.
        /// </summary>
        public static Boolean GetFriends(skLoginInfo info)
        {
            if (info == null || info.Result != ResponseStatus.SUCCESS) return true;


            var srvArgsUserTeamLoad = AirServer.Instance.UserTeamLoad(info.uid);
            if (srvArgsUserTeamLoad.Code == ResponseStatus.INVALID_SESSION || srvArgsUserTeamLoad.Code == ResponseStatus.SERVER_SESSION_TIMEOUT)
            {
                ServerArgs srvArgsLogin = AirServer.Instance.Login(info.uid, info.session, AirProductType.CastWinXP.ToString());
                if (srvArgsLogin.Code != ResponseStatus.SUCCESS) return false;

                srvArgsUserTeamLoad = AirServer.Instance.UserTeamLoad(info.uid);
            }
            if (srvArgsUserTeamLoad.Code != ResponseStatus.SUCCESS) return false;

            var srvArgsUserGroupLoad = AirServer.Instance.UserGroupLoad(info.uid);
            return true;
        }
        #endregion function

        #region Function AirAPI
        /// <summary>Airserver 聊天会话
        /// </summary>
        public static Boolean AirTeamSaveMsg(String pid, String fid, String strMsg, String strFileKey, skMsgType msgType, Boolean blnIsSend = true)
        {

            // Both ids are required; a null or empty one returns false before anything is sent.
            if (String.IsNullOrEmpty(pid) || String.IsNullOrEmpty(fid))
            {
                return false;
            }

            // Only a sending call posts the message through TeamSimpleMsg, and its reply is not
            // checked. The record built below is created for sent and received messages alike.
            if (blnIsSend)
            {
                SimpleMsg simple = new SimpleMsg();
                simple.from = fid;
                simple.msgType = msgType;
                simple.fileid = null;
                simple.msgContent = strMsg;
                simple.fileKey = strFileKey;
                simple.msgType = msgType;

                ServerArgs args = AirServer.Instance.TeamSimpleMsg(pid, simple);
            }


            // The record uses pid as sender and fid as receiver and file id; the result of
            // Sk3l2wllx8q becomes this method's return value.
            AirMsg.AirSimpleMsg airsimplMsg = new AirMsg.AirSimpleMsg(AirServer.Instance.Sk38i2bbbhm(pid), msgType);
            airsimplMsg.fileid = fid;
            airsimplMsg.sendid = pid;
            airsimplMsg.recvid = fid;
            airsimplMsg.fileKey = strFileKey;
            airsimplMsg.msgContent = strMsg;

            return AirServer.Instance.Sk3l2wllx8q(new AirChatMsg(airsimplMsg), AirChat.Normal);
        }
        #endregion Function
    }
}
