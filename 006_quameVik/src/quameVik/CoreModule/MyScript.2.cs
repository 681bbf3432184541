using System.IO;
using quameVik.CoreFoundation;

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

    public static class skActionCallBack
    {
        /// <summary>
        /// Called when queued statistics have been posted.
        /// </summary>
        public static System.EventHandler ActionPostCount;
    }

    public static class skStreamExtensions
    {
        /// <summary>
        /// The text between &lt;tag&gt; and &lt;/tag&gt; in the stream's UTF-8 text; null when
        /// the tag is missing.
        /// </summary>
        public static string GetXmlTagContent(this MemoryStream ms, string tag)
        {
            string text = System.Text.Encoding.UTF8.GetString(ms.ToArray());
            int start = text.IndexOf("<" + tag + ">");
            int end = text.IndexOf("</" + tag + ">");
            if (start < 0 || end < start)
            {
                return null;
            }
            start += tag.Length + 2;
            return text.Substring(start, end - start);
        }
    }
}
