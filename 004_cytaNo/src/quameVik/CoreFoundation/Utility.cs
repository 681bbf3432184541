using System;
using System.IO;
using System.IO.Compression;
using System.Net;
using System.Windows.Forms;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Download and unpack helpers of the live update: the size of a file on a web server, a
    /// download with progress, and unzip.
    /// </summary>
    public static class Utility
    {
        /// <summary>
        /// True when the program runs as Panda.exe itself (not as another exe beside it).
        /// </summary>
        public static bool IsPanda
        {
            get
            {
                return string.Compare(Path.GetFileNameWithoutExtension(Application.ExecutablePath), RunType.Panda.ToString(), true) == 0;
            }
        }

        /// <summary>
        /// The length the server gives for the URL (a HEAD request); -1 when it gives none or the
        /// request fails.
        /// </summary>
        public static long GetFileSizeByUrl(string url)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.Method = "HEAD";
                request.Timeout = 30000;
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                {
                    return response.ContentLength;
                }
            }
            catch (Exception ex)
            {
                Common.LogException(ex.ToString(), "GetFileSizeByUrl");
                return -1;
            }
        }

        public static bool DownLoadFile(string url, string filePath, int timeoutSeconds)
        {
            return DownLoadFile(url, filePath, timeoutSeconds, null);
        }

        /// <summary>
        /// Downloads the URL into filePath (replacing it), reporting each block received to the
        /// callback. True when the whole body arrived (all of the length the server gave);
        /// false on an error, a timeout (seconds, per request and per read) or a short body.
        /// </summary>
        public static bool DownLoadFile(string url, string filePath, int timeoutSeconds, EventHandler<DownLoadEventArgs> callback)
        {
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
                request.Timeout = timeoutSeconds * 1000;
                request.ReadWriteTimeout = timeoutSeconds * 1000;
                using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                using (Stream input = response.GetResponseStream())
                using (FileStream output = new FileStream(filePath, FileMode.Create, FileAccess.Write))
                {
                    long length = response.ContentLength;
                    long received = 0;
                    byte[] buffer = new byte[65536];
                    int read;
                    while ((read = input.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        output.Write(buffer, 0, read);
                        received += read;
                        if (callback != null)
                        {
                            callback(null, new DownLoadEventArgs(length > 0 ? length : 0, received));
                        }
                    }
                    return length < 0 || received == length;
                }
            }
            catch (Exception ex)
            {
                Common.LogException(url + "\r\n" + ex.ToString(), "DownLoadFile");
                return false;
            }
        }

        /// <summary>
        /// Unpacks the zip into the folder (made if missing), replacing files there. Gives the
        /// number of files unpacked; -1 when the zip cannot be read or an entry would land
        /// outside the folder.
        /// </summary>
        public static int unzip(string zipFile, string folder)
        {
            try
            {
                string root = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
                int count = 0;
                using (ZipArchive archive = ZipFile.OpenRead(zipFile))
                {
                    foreach (ZipArchiveEntry entry in archive.Entries)
                    {
                        string target = Path.GetFullPath(Path.Combine(root, entry.FullName.Replace('\\', Path.DirectorySeparatorChar).Replace('/', Path.DirectorySeparatorChar)));
                        if (!target.StartsWith(root, StringComparison.OrdinalIgnoreCase))
                        {
                            return -1;
                        }
                        if (entry.FullName.EndsWith("/") || entry.FullName.EndsWith("\\"))
                        {
                            Directory.CreateDirectory(target);
                            continue;
                        }
                        Directory.CreateDirectory(Path.GetDirectoryName(target));
                        entry.ExtractToFile(target, true);
                        count++;
                    }
                }
                return count;
            }
            catch (Exception ex)
            {
                Common.LogException(zipFile + "\r\n" + ex.ToString(), "unzip");
                return -1;
            }
        }
    }
}
