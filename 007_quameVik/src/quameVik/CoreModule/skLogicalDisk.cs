/*
 * Holds one logical drive as two strings, its drive letter and serial number. Each is kept in a
 * private field hidden from the debugger and reached through a public get/set property.
 */
using System.Management;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class skLogicalDisk
	{
		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private string driveLetter;

		[System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)]
		private string serialnumber;

		/// <summary>
		/// DriveLetter is a plain string, so its exact form, such as whether it ends in a colon, is
		/// set by whoever fills it.
		/// </summary>
		public string DriveLetter
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			set
			{
			}
		}
		public string Serialnumber
		{
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			get
			{
				return null;
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public skLogicalDisk()
		{
		}
	}
}
