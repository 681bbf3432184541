using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Reads INI files: "[section]" lines, then "key=value" lines.
    /// </summary>
    public static class IniHelper
    {
        /// <summary>
        /// The key's value converted to T; the default when the file, section or key is missing
        /// or the value does not convert.
        /// </summary>
        public static T GetValue<T>(string section, string key, T defaultValue, string path)
        {
            try
            {
                if (!File.Exists(path))
                {
                    return defaultValue;
                }
                string current = null;
                foreach (string raw in File.ReadAllLines(path))
                {
                    string line = raw.Trim();
                    if (line.StartsWith("[") && line.EndsWith("]"))
                    {
                        current = line.Substring(1, line.Length - 2).Trim();
                        continue;
                    }
                    int pos = line.IndexOf('=');
                    if (pos > 0 && string.Equals(current, section, StringComparison.OrdinalIgnoreCase) &&
                        string.Equals(line.Substring(0, pos).Trim(), key, StringComparison.OrdinalIgnoreCase))
                    {
                        return (T)Convert.ChangeType(line.Substring(pos + 1).Trim(), typeof(T), CultureInfo.InvariantCulture);
                    }
                }
            }
            catch (Exception)
            {
            }
            return defaultValue;
        }
    }

    public static class MySystem
    {
        /// <summary>
        /// The serial number of the disk that holds the path, read through WMI; empty where WMI
        /// cannot tell (as on Mono).
        /// </summary>
        public static string GetDiskSN(string path)
        {
            try
            {
                string drive = Path.GetPathRoot(path).TrimEnd('\\');
                using (System.Management.ManagementObject disk = new System.Management.ManagementObject("win32_logicaldisk.deviceid=\"" + drive + "\""))
                {
                    disk.Get();
                    return Convert.ToString(disk["VolumeSerialNumber"]);
                }
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }
    }

    /// <summary>
    /// Named constant strings.
    /// </summary>
    public static class ParameterConstants
    {
        public static readonly Dictionary<string, string> Dictionary = new Dictionary<string, string>
        {
            { "CharSpace", "-" }
        };
    }

    public static class OSHelper
    {
        /// <summary>
        /// True on Windows 10 or later.
        /// </summary>
        public static bool OverWin10
        {
            get { return Environment.OSVersion.Platform == PlatformID.Win32NT && Environment.OSVersion.Version.Major >= 10; }
        }
    }
}
