/*
 * Describes one scheduled script run: the script path, a begin and end time, repeat rules by
 * minute, hour, weekday or month, and the AirPlay devices it targets. Because it derives from
 * EventArgs, it can be passed straight to EventHandler<scTask> subscribers such as MyTask.AddTask.
 * It is IDisposable, and a private map ties each device to a Thread. CheckTime and CheckRepeat
 * decide whether the task is due, Start and Stop control runs, and RunOnDevice has the
 * object-state shape of a thread start routine.
 */
using System;
using System.Collections.Generic;
using System.Management;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class scTask : EventArgs, IDisposable
	{
		public string Name;

		public string ScriptPath;

		public DateTime BeginTime;

		public DateTime EndTime;

		public long RepeatCount;

		public scRepeatType RepeatType;

		public long RepeatMinute;

		public long RepeatHour;

		/// <summary>
		/// Repeat rules can list several weekdays or month entries at once, and they are read
		/// together with RepeatType.
		/// </summary>
		public List<DayOfWeek> RepeatWeek;

		public List<scRepeatMonth> RepeatMonth;

		/// <summary>
		/// Target devices, the same type used as keys in deviceThreads.
		/// </summary>
		public List<AirPlayDevice> ListDevice;

		public DateTime ModifyDate;

		public DateTime LastRunTime;

		public string Description;

		public scState State;

		/// <summary>
		/// These fields are internal. Code outside the assembly reaches them through the
		/// TaskPathGet/Set, ScriptGet/Set and IsUpdateGet/Set methods.
		/// </summary>
		internal string taskPath;

		internal scActionInfo script;

		internal bool isUpdate;

		/// <summary>
		/// A private lock object that outside code cannot take, so no caller can lock on it.
		/// </summary>
		private object lockObject;

		/// <summary>
		/// Holds one entry per device because Dictionary keys are unique. The equality of
		/// AirPlayDevice decides what counts as the same device.
		/// </summary>
		private Dictionary<AirPlayDevice, System.Threading.Thread> deviceThreads;

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public string TaskPathGet()
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void TaskPathSet(string value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public scActionInfo ScriptGet()
		{
			return null;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void ScriptSet(scActionInfo value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public bool IsUpdateGet()
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void IsUpdateSet(bool value)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public bool CheckIsRunning()
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private void RunOnDevice(object state)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private bool CheckTime()
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		private bool CheckRepeat()
		{
			return true;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void Start()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void Start(bool blnRestart)
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void Stop()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public void Dispose()
		{
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public scTask()
		{
		}
	}
}
