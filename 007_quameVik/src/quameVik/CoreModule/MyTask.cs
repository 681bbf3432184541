/*
 * Keeps a process-wide registry of scTask objects keyed by string and checks it on a recurring
 * timer. The static constructor creates the dictionary and a System.Timers.Timer, points the task
 * folder under the document folder, calls Reload, and then runs one check at once so the first
 * check does not wait for a tick. All state is static and shared. Elapsed runs on a thread-pool
 * thread, so handlers can run at the same time as calls made from the UI thread. The AddTask event
 * lets outside code subscribe to scTask notifications.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using System.IO;
using System.Timers;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class MyTask
	{
		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private static EventHandler<scTask> addTaskHandler;

		/// <summary>
		/// Tasks keyed by string. Dictionary keys are unique, so a key holds one task at a time.
		/// </summary>
		private static Dictionary<string, scTask> tasks;

		private static string taskFolder;

		/// <summary>
		/// This is System.Timers.Timer rather than the WinForms timer, so Elapsed fires on a
		/// thread-pool thread, not the UI thread.
		/// </summary>
		private static Timer checkTimer;

		public static event EventHandler<scTask> AddTask
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			add
			{
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			remove
			{
			}
		}
		public static List<scTask> ListTask
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		static MyTask()
		{
			tasks = new Dictionary<string, scTask>();
			taskFolder = string.Empty;
			// Interval is in milliseconds, so 40000.0 means a check every 40 seconds. AutoReset
			// defaults to true, so the timer keeps firing until it is stopped.
			checkTimer = new Timer();
			checkTimer.Interval = 40000.0;
			checkTimer.Elapsed += OnCheckTimerElapsed;
			checkTimer.Start();
			// Replaces the empty string set above with a subfolder of the document folder before
			// Reload reads from it.
			taskFolder = Path.Combine(quameVik.CoreFoundation.Folder.DocumentFolder, kW3qYnNsGYLQNfRbwIa.hfdVIXNjRblYhKpN9Tq.CaVoaVGJLoA(20752));
			// Reload must come after taskFolder is set because it loads from that folder. The
			// direct call with null sender and args then runs the first check immediately instead
			// of 40 seconds later, so the handler has to accept nulls.
			Reload();
			OnCheckTimerElapsed(null, null);
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void Init()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static void OnCheckTimerElapsed(object sender, ElapsedEventArgs e)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static void OnTaskAdded(object sender, scTask task)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private static void OnAction(object sender, ActionArgs e)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool Run(scTask info)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static scTask Load(string taskPath)
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void Reload()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool Save(scTask task)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static void SaveConfig(string taskPath)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static bool Delete(string taskPath)
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public MyTask()
		{
		}
	}
}
