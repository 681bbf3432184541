using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Security.Cryptography;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// The members of Common that the live-update forms (part 003) use.
    /// </summary>
    public partial class Common
    {
        /// <summary>
        /// True for a 3.x program: the major file version of the package is 3 or more (read once,
        /// in the static constructor).
        /// </summary>
        public static bool VerIs30
        {
            get { return bIsAdvanceMode; }
        }

        /// <summary>
        /// A font of the family, size in points and style; a family the machine lacks gives the
        /// default family at that size.
        /// </summary>
        public static Font CreateFont(string fontName, float fontSize, FontStyle style)
        {
            return new Font(fontName, fontSize, style);
        }

        /// <summary>
        /// The MD5 of the file's bytes as lowercase hex (ToHexString); empty when the file is missing.
        /// </summary>
        public static string GetMd5HexFromFile(string path)
        {
            if (!File.Exists(path))
            {
                return string.Empty;
            }
            using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read))
            using (MD5 md5 = MD5.Create())
            {
                return ToHexString(md5.ComputeHash(fs));
            }
        }

        /// <summary>
        /// Opens the web address or file in its default program; a failure is logged.
        /// </summary>
        public static void OpenExplorer(string url)
        {
            try
            {
                Process.Start(url);
            }
            catch (Exception ex)
            {
                LogException(ex.ToString(), "OpenExplorer");
            }
        }
    }
}
