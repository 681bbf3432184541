/// <summary>
/// The static constructor calls clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu once, the first
/// time ModuleBootstrap is used.
/// </summary>
internal class ModuleBootstrap
{
	static ModuleBootstrap()
	{
		clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
	}
}
