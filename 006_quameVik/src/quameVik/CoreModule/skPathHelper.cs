using System.IO;
using quameVik.CoreFoundation;

namespace quameVik.CoreModule
{
    public static class skPathHelper
    {
        /// <summary>
        /// The XML file that queues the usage statistics until they are posted; its folder is
        /// made here, so the file can be written on a fresh profile.
        /// </summary>
        public static string ActionPath
        {
            get { Directory.CreateDirectory(Folder.DocumentFolder); return Path.Combine(Folder.DocumentFolder, "Action.xml"); }
        }
    }
}
