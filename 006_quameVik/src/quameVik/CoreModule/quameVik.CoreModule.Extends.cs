/*
 * Event data for the callback passed to MyAirPlay.InstallUsbDriver. It exposes a Result flag
 * through a property that has a private backing field.
 */
using System;
using System.Runtime.CompilerServices;

namespace quameVik.CoreModule
{
	public class InstallDriverArg : EventArgs
	{
		private bool result;

		public bool Result
		{
			[MethodImpl(MethodImplOptions.NoInlining)]
			get
			{
				return true;
			}
			[MethodImpl(MethodImplOptions.NoInlining)]
			set
			{
			}
		}

		[MethodImpl(MethodImplOptions.NoInlining)]
		public InstallDriverArg()
		{
		}

		static InstallDriverArg()
		{
			clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
		}
	}
}
