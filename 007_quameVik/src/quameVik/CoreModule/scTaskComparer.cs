/*
 * Orders scTask objects for sorting. Compare is implemented explicitly, so it is reached only
 * through IComparer<scTask>, as List.Sort does.
 */
using System.Collections.Generic;
#pragma warning disable
namespace quameVik.CoreModule
{
	public class scTaskComparer : IComparer<scTask>
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		int IComparer<scTask>.Compare(scTask x, scTask y)
		{
			return 0;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public scTaskComparer()
		{
		}
	}
}
