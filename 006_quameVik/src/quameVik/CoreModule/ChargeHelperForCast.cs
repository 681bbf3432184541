/*
 * Sets up process-wide HTTPS settings once, when the type is first touched, and lists which
 * function types count as free trial. It then subscribes to MyAuthorize's NeedLogin and CheckVIP
 * events and refreshes server authorization if MyAuthorize reports it as expired. All members
 * except Dispose are static, so the Thread references, ServerArgs result holders and event
 * accessors are shared by every caller in the AppDomain. Public methods cover login, logout,
 * feedback, status and VIP checks, and usage reporting.
 */
using BTPhone;
using quameVik.CoreFoundation;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Security;
using System.Security.Cryptography.X509Certificates;
using System.Threading;

namespace quameVik.CoreModule
{
	/// <summary>
	/// State lives at type level, not per instance, so creating or disposing an instance does not
	/// give a caller its own copy of any thread or result.
	/// </summary>
	public class ChargeHelperForCast : IDisposable
	{
		/// <summary>
		/// Accepts a server certificate only when SslPolicyErrors is None. A name mismatch, a chain
		/// error or a missing certificate each produce a flag, and any flag rejects the connection.
		/// </summary>
		private static bool ValidateServerCertificate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
		{
			return sslPolicyErrors == SslPolicyErrors.None;
		}

		private static void RefreshServerAuth()
		{
		}

		private static void LogoutThread(object state)
		{
		}

		private static void CheckStatusThread(object state)
		{
		}

		private static void HandleServerAuthorizeInfo(ServerAuthorizeInfo info)
		{
		}

		private static void FeedbackThread(object state)
		{
		}

		private static void AutoClickWantThread(object state)
		{
		}

		private static void CheckThread(object state)
		{
		}

		private static void SendLastRunInfoThread(object state)
		{
		}

		private static void SendUserOperateStepThread(object state)
		{
		}

		private static void StartVipCheck()
		{
		}

		private static void StopVipCheck()
		{
		}

		private static void CheckVip()
		{
		}

		private static void CheckLogin()
		{
		}

		private static void RaiseVipStatus(bool isVip)
		{
		}

		public static void OnNeedLogin(object sender, EventArgs e)
		{
		}

		private static void OnCheckVip(object sender, EventArgs e)
		{
		}

		public void Dispose()
		{
		}

		/// <summary>
		/// Filled with three entries by the static constructor. It is one shared list, so a change
		/// made through it is seen by every caller.
		/// </summary>
		private static List<FunctionType> listFreeTrial = new List<FunctionType>();

		public static event EventHandler<ServerArgs<LoginArgs>> LoginCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<ServerArgs<string>> FeedbackCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<ServerArgs<string>> AutoClickWantCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<ServerArgs<string>> LogoutCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<ServerArgs<VipInfoExtend>> CheckStatusCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static List<FunctionType> ListFreeTrial
		{
			get
			{
				return null;
			}
		}

		public static ServerArgs<LoginArgs> QueryResult
		{
			get
			{
				return null;
			}
		}

		public static string DailyActiveCacheFile
		{
			get
			{
				return null;
			}
		}

		public static bool HasShowTrialPeriodTime
		{
			get
			{
				return true;
			}
			set
			{
			}
		}

		public static event EventHandler<UpdateEventArgs> ForceUpdateCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<ServerArgs<string>> NeedLoginCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<bool> CheckLoginStatusCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		public static event EventHandler<bool> VipStatusCallback
		{
			add
			{
			}
			remove
			{
			}
		}

		/// <summary>
		/// The runtime runs this once, before the first static member is used and after the static
		/// field initializers. So queryResult and the other initialized fields already hold their
		/// values when this body starts.
		/// </summary>
		static ChargeHelperForCast()
		{
			// Assigning SecurityProtocol replaces the whole enabled-protocol set with TLS 1.2
			// alone rather than adding to it. When OverWin10 is false, the framework's existing
			// setting is left unchanged.
			if (OSHelper.OverWin10)
			{
				ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			}
			// ServicePointManager's callback is global. It governs every ServicePointManager-based
			// request in the AppDomain, such as HttpWebRequest and WebClient, not only this
			// class's own calls.
			ServicePointManager.ServerCertificateValidationCallback = new RemoteCertificateValidationCallback(ValidateServerCertificate);
			listFreeTrial.Add(FunctionType.iOSUsbCast);
			listFreeTrial.Add(FunctionType.AndroidUsbCast);
			listFreeTrial.Add(FunctionType.AndroidUsbControl);
			// The guard ensures the login result holder is non-null before the MyAuthorize
			// handlers below are hooked up and can fire.
			if (queryResult == null)
			{
				queryResult = new ServerArgs<LoginArgs>();
			}
			// Because the static constructor runs only once, each handler is attached a single
			// time per AppDomain, however many times the class is used.
			MyAuthorize.NeedLogin += OnNeedLogin;
			MyAuthorize.CheckVIP += OnCheckVip;
			// Refresh runs only when MyAuthorize reports expiry; otherwise the current server
			// authorization is left as it is.
			if (MyAuthorize.CheckServerAuthIsExpired(false))
			{
				RefreshServerAuth();
			}
		}

		public static void OpenUrl(string url, bool withToken = true)
		{
		}

		public static bool CheckFunctionCanUse(FunctionType type)
		{
			return true;
		}

		public static Tuple<bool, bool> CheckFunctionCanUse(FunctionType type, ref BTPhone.NeedLoginPanelType needLoginPanelType)
		{
			return null;
		}

		public static void Login(string userName, string pwd)
		{
		}

		public static void LoginThread(object state)
		{
		}

		public static void Logout()
		{
		}

		public static void PushLogout()
		{
		}

		public static void Feedback(string devType, string productType, string osVersion, string strContent, string email)
		{
		}

		public static void AutoClickWant(string devType, string productType, string osVersion)
		{
		}

		public static void StartCheck()
		{
		}

		public static void StopCheck()
		{
		}

		public static void CheckStatus(bool isvip)
		{
		}

		public static void SetDailyActiveData(string page, UserOpetateState userState)
		{
		}

		public static void SendLastRunInfo()
		{
		}

		public static void SendUserOperateStep(UserOpetateState userState, string devType, string productType, string osVersion)
		{
		}

		private static void CheckLoginStatus()
		{
		}

		private static void RaiseCheckLoginStatus(bool isLogin)
		{
		}

		/// <summary>
		/// Shared by all callers, so the latest login query overwrites the previous one.
		/// </summary>
		private static ServerArgs<LoginArgs> queryResult = new ServerArgs<LoginArgs>();

		private static int checkInterval = 300000;

		private static Thread loginThread;
		private static Thread logoutThread;

		private static Thread feedbackThread;

		private static ServerArgs<string> feedbackResult = new ServerArgs<string>();

		private static ServerArgs<string> autoClickWantResult = new ServerArgs<string>();

		private static Thread autoClickWantThread;

		private static ServerArgs<string> logoutResult = new ServerArgs<string>();

		private static ServerArgs<string> needLoginResult = new ServerArgs<string>();

		private static Thread checkThread;

		private static ServerArgs<ServerAuthorizeInfo> serverAuthorizeResult = new ServerArgs<ServerAuthorizeInfo>();

		private static EventHandler<UpdateEventArgs> forceUpdateCallback;

		private static EventHandler<bool> checkLoginStatusCallback;

		private static ServerArgs<VipInfoExtend> checkStatusResult = new ServerArgs<VipInfoExtend>();

		private static EventHandler<bool> vipStatusCallback;

		private static bool isChecking = false;

		private static Thread lastRunInfoThread;

		private static Thread userOperateStepThread;
	}
}
