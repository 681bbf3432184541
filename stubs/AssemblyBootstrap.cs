// Stand-in for the obfuscator's start-up hook that part 008's Program.Main calls before it builds
// the main window. It sets nothing up and does nothing.
namespace App.RuntimeBootstrap
{
    internal static class AssemblyBootstrap
    {
        internal static void TriggerInit()
        {
        }
    }
}
