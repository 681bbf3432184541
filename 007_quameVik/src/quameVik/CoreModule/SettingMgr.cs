/*
 * Reads and writes typed settings in INI files. The static constructor fixes two paths: the shared
 * configuration INI from the Folder class, and a separate program INI in the application folder.
 * The GetValue overloads add a session and then an explicit file path step by step, and each takes
 * a default of type T. GetValueList returns several values of T for one key, and SetValue mirrors
 * GetValue for writing. GetValueFromProgram and SetValueToProgram take a device MAC address along
 * with the key, which keeps per-device values apart.
 */
using System.Collections.Generic;
using System.IO;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class SettingMgr
	{
		/// <summary>
		/// Path of the shared configuration INI, taken from Folder.ConfigIniFile the first time the
		/// class is used.
		/// </summary>
		private static string configIniFile;

		/// <summary>
		/// Path of the program INI, which sits in the application folder rather than beside the
		/// configuration INI.
		/// </summary>
		private static string programIniFile;

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		static SettingMgr()
		{
			configIniFile = quameVik.CoreFoundation.Folder.ConfigIniFile;
			// Set to empty first and overwritten on the next line, so the final value is always a
			// path under Folder.AppFolder.
			programIniFile = string.Empty;
			programIniFile = Path.Combine(quameVik.CoreFoundation.Folder.AppFolder, kW3qYnNsGYLQNfRbwIa.hfdVIXNjRblYhKpN9Tq.CaVoaVGJLoA(6546));
		}

		public static string ProgramIniFile
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static T GetValue<T>(object key, T defaultValue)
		{
			return default(T);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static T GetValue<T>(object session, object key, T defaultValue)
		{
			return default(T);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static T GetValue<T>(object session, object key, T defaultValue, string iniPath)
		{
			return default(T);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static T GetValue<T>(string strSession, string strKey, T defaultValue, string iniPath, int lenValue, bool toLower = false)
		{
			return default(T);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static List<T> GetValueList<T>(string strSession, string strKey, string iniPath = "", int lenValue = 2048, bool toLower = false)
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SetValue(object key, object value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SetValue(object session, object key, object value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SetValue(string strSession, string strKey, object value, string iniPath)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool GetValueFromProgram(string deviceMac, string key, bool defaultValue = false)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SetValueToProgram(string deviceMac, string key, object value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public SettingMgr()
		{
		}
	}
}
