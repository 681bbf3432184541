using System.IO;

namespace quameVik.CoreModule
{
    public partial class MyScript
    {
        /// <summary>
        /// The script engine's half of this class is not in the repo; reloading keeps the script
        /// folder in place and loads nothing.
        /// </summary>
        private static void Reload()
        {
            Directory.CreateDirectory(SettingCache.ScriptDir);
        }
    }
}
