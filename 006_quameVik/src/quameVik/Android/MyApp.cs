/*
 * Keeps app-wide settings in static members: a PC device type and mode type, an AppUserInfo
 * instance and a thread field. It sits alongside static entry points for initialization with a
 * byte key, setting the user, fetching identifiers, converting a language name and building data
 * dictionaries. The static constructor seeds the shared values before first use, and only code in
 * the same assembly can change the two types afterwards.
 */
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Threading;
using quameVik.CoreFoundation;
using RunType = quameVik.CoreModule.RunType;
using Microsoft.Win32;

namespace quameVik.Android
{
	public class MyApp
	{
		private static AppUserInfo _current;

		private static Thread _initThread;

		private static skDeviceType _pcDeviceType;

		private static skModeType _pcModeType;

		public static skDeviceType PC_DEVICE_TYPE { get { return _pcDeviceType; } internal set { _pcDeviceType = value; } }

		public static skModeType PC_MODE_TYPE { get { return _pcModeType; } internal set { _pcModeType = value; } }

		public static AppUserInfo Current
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		/// <summary>
		/// The runtime runs this once, before the first static member access, so PC_DEVICE_TYPE
		/// reads CastWin and PC_MODE_TYPE reads Biz_PC until reassigned.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		static MyApp()
		{
			_pcDeviceType = skDeviceType.CastWin;
			_pcModeType = skModeType.Biz_PC;
			_current = new AppUserInfo();
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void Init(byte[] arrKey, bool runInThread = false)
		{
		}

		/// <summary>
		/// country defaults to an empty string, so callers may pass only utoken, account_id and
		/// device_id.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static void SetUser(string utoken, string account_id, string device_id, string country = "")
		{
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string GetUniqueID()
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string GetUUID()
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		private static void InitInternal()
		{
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static string ConvertLanguageName(string strPCLanguageName)
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static Dictionary<object, object> GetAppBaseData()
		{
			return null;
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public static Dictionary<object, object> GetAppDetailData()
		{
			return null;
		}

		/// <summary>
		/// RunType is the alias for quameVik.CoreModule.RunType; omitting the argument uses
		/// RunType.User.
		/// </summary>
		[MethodImpl(MethodImplOptions.NoInlining)]
		public static Dictionary<object, object> GetAppUserData(RunType runType = RunType.User)
		{
			return null;
		}
	}
}
