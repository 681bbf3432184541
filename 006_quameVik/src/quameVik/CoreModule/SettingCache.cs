using System.IO;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    public static class SettingCache
    {
        /// <summary>
        /// The folder that holds the downloaded scripts.
        /// </summary>
        public static string ScriptDir
        {
            get { return Path.Combine(Folder.DocumentFolder, "Script"); }
        }
    }
}
