using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace quameVik.CoreFoundation
{
    /// <summary>
    /// Reads and writes INI files ("[Section]" lines, then "key=value" lines) as the Windows
    /// profile functions do: section and key names ignore case, names and values are trimmed,
    /// lines starting with ';' are comments, and a missing file, section or key reads as empty.
    /// </summary>
    public static class IniClass
    {
        /// <summary>
        /// The value of the key in the section; empty when the file, section or key is missing.
        /// </summary>
        public static string GetIniSectionKey(string section, string key, string file)
        {
            foreach (KeyValuePair<string, string> item in ReadSection(section, file))
            {
                if (string.Equals(item.Key, key, StringComparison.OrdinalIgnoreCase))
                {
                    return item.Value;
                }
            }
            return string.Empty;
        }

        /// <summary>
        /// The key names of the section in file order; none when the file or section is missing.
        /// bufSize is the buffer size of the Windows call; the list is not cut to it.
        /// </summary>
        public static string[] GetIniSectionAllKey(string section, string file, int bufSize)
        {
            List<string> keys = new List<string>();
            foreach (KeyValuePair<string, string> item in ReadSection(section, file))
            {
                keys.Add(item.Key);
            }
            return keys.ToArray();
        }

        /// <summary>
        /// Sets the key in the section, adding the key, the section or the file as needed; false
        /// when the file cannot be written (its folder is missing, for one).
        /// </summary>
        public static bool SetIniSectionKey(string section, string key, string value, string file)
        {
            try
            {
                List<string> lines = File.Exists(file) ? new List<string>(File.ReadAllLines(file)) : new List<string>();
                string entry = key + "=" + value;
                int insertAt = -1;
                bool inSection = false;
                for (int i = 0; i < lines.Count; i++)
                {
                    string line = lines[i].Trim();
                    if (line.StartsWith("[") && line.EndsWith("]"))
                    {
                        if (inSection)
                        {
                            break;
                        }
                        inSection = string.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase);
                        if (inSection)
                        {
                            insertAt = i + 1;
                        }
                        continue;
                    }
                    if (!inSection || line.Length == 0 || line.StartsWith(";"))
                    {
                        continue;
                    }
                    int pos = line.IndexOf('=');
                    string name = pos < 0 ? line : line.Substring(0, pos).Trim();
                    if (string.Equals(name, key, StringComparison.OrdinalIgnoreCase))
                    {
                        lines[i] = entry;
                        return Write(file, lines);
                    }
                    insertAt = i + 1;
                }
                if (insertAt < 0)
                {
                    lines.Add("[" + section + "]");
                    insertAt = lines.Count;
                }
                lines.Insert(insertAt, entry);
                return Write(file, lines);
            }
            catch (Exception)
            {
                return false;
            }
        }

        private static bool Write(string file, List<string> lines)
        {
            File.WriteAllText(file, string.Join("\r\n", lines.ToArray()) + "\r\n", new UTF8Encoding(false));
            return true;
        }

        private static List<KeyValuePair<string, string>> ReadSection(string section, string file)
        {
            List<KeyValuePair<string, string>> items = new List<KeyValuePair<string, string>>();
            if (string.IsNullOrEmpty(file) || !File.Exists(file))
            {
                return items;
            }
            bool inSection = false;
            foreach (string raw in File.ReadAllLines(file))
            {
                string line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    inSection = string.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase);
                    continue;
                }
                if (!inSection || line.Length == 0 || line.StartsWith(";"))
                {
                    continue;
                }
                int pos = line.IndexOf('=');
                if (pos < 0)
                {
                    continue;
                }
                items.Add(new KeyValuePair<string, string>(line.Substring(0, pos).Trim(), line.Substring(pos + 1).Trim()));
            }
            return items;
        }
    }
}
