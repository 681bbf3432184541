/*
 * Its static constructor calls clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu once, before
 * RuntimeGuard is first used. NoInlining keeps each marked member a distinct call.
 */
using System.Runtime.CompilerServices;

namespace RuntimeProtection;

internal class RuntimeGuard
{
	private static bool initialized;

	[MethodImpl(MethodImplOptions.NoInlining)]
	internal static void Initialize()
	{
	}

	[MethodImpl(MethodImplOptions.NoInlining)]
	public RuntimeGuard()
	{
	}


	[MethodImpl(MethodImplOptions.NoInlining)]
	static RuntimeGuard()
	{
		clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
	}
}
