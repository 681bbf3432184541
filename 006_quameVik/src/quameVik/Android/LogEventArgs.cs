using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Collections;
using System.IO;
using System.Windows.Forms;
using System.Drawing;
using System.Threading;
using System.Diagnostics;
using System.Security.Cryptography;
using quameVik.CoreFoundation;

namespace quameVik.Android
{
public class LogEventArgs : EventArgs
    {
        public object Sender = null;
        public bool Result = false;
        public string Msg = string.Empty;
        public System.Drawing.Color MsgColor = System.Drawing.Color.Black;
        public string FileName;
    }
    public class MyLog
    {
        public static EventHandler<LogEventArgs> LogCallback;
        internal static EventHandler<LogEventArgs> EventLogCallback;
        static Thread threadFile = null;
        static object lockerFile = new object();
        static Queue<LogEventArgs> queueFile = new Queue<LogEventArgs>();
        static bool blnStopLog = false;


        /// <summary>
        /// Per-key history of messages with timings, guarded by locking the dictionary itself.
        /// </summary>
        static Dictionary<string, List<KeyValuePair<string, double>>> DictLog = new Dictionary<string, List<KeyValuePair<string, double>>>();
        /// <summary>
        /// Caps both the line count of one log file before it rolls over and the number of queued
        /// entries before new ones are dropped.
        /// </summary>
        public static int MaxLine = 1000;

        /// <summary>
        /// File names are fixed when the class is first used, so a process running past midnight
        /// keeps writing under the start date.
        /// </summary>
        public static string FileNameAll = $"log-all-{DateTime.Now:yyyyMMdd}.txt";
        public static string FileNameRtc = $"log-rtc-{DateTime.Now:yyyyMMdd}.txt";
        

        /// <summary>
        /// Roll-over chain for the current log, built on the first write; the last entry is always
        /// the file being appended to.
        /// </summary>
        public static List<string> ListFileName = new List<string>();
        public static void ClearOldLog(int keepDay = 7)
        {
            string dirLog = Path.Combine(Folder.AppFolder, "Log");
            ClearOldLog(dirLog, keepDay);
        }
        public static void ClearOldLog(string dirLog, int keepDay = 7)
        {
            if (!Directory.Exists(dirLog))
                return;
            DirectoryInfo dirInfo = new DirectoryInfo(dirLog);

            // Files are visited newest name first; anything not starting with a log prefix, and
            // the two current files, are skipped.
            foreach (FileInfo item in dirInfo.GetFiles().OrderByDescending(x => x.Name))
            {
                if (!item.Name.StartsWith("log-all") && !item.Name.StartsWith("log-rtc"))
                {
                    continue;
                }
                if (item.Name == FileNameAll || item.Name == FileNameRtc)
                    continue;
                // A name that cannot be parsed as a date is caught per file, so one odd file does
                // not stop the scan.
                try
                {
                    string fileName = item.Name;
                    // "log-all-20240101_1.txt": the date is the third dash-separated part.
                    string date = fileName.Split('_', '.')[0].Split('-')[2];
                    int year = int.Parse(date.Substring(0, 4));
                    int month = int.Parse(date.Substring(4, 2));
                    int day = int.Parse(date.Substring(6, 2));

                    DateTime fileDate = new DateTime(year, month, day);
                    TimeSpan diff = DateTime.Now - fileDate;
                    // Files older than keepDay whole days are deleted; a failed delete is reported
                    // to the debugger and the scan continues.
                    if (diff.TotalDays > keepDay)
                    {
                        try
                        {
                            item.Delete();
                        }
                        catch (Exception ex)
                        {
                            Debug.WriteLine($"清理日志出错: {ex.Message}");
                        }
                    }
                }
                catch (Exception ex)
                {
                    Debug.WriteLine($"清理日志出错: {ex.Message}");
                }
            }
        }

        private static LogEventArgs AddLogFile(LogEventArgs c, bool e = false)
        {

            LogEventArgs args = c;
            try
            {
                string dirLog = Path.Combine(Folder.AppFolder, "Log");
                if (!Directory.Exists(dirLog))
                    Directory.CreateDirectory(dirLog);
                // Builds the chain of file names only once per process, from the files already on
                // disk for today.
                if (ListFileName.Count <= 0)
                {
                    DirectoryInfo dirInfo = new DirectoryInfo(dirLog);
                    string fname = FileNameAll.Split('.')[0];
                    var lsInfo = dirInfo.GetFiles().Where(x => x.Name.StartsWith(fname)).ToList();
                    if (lsInfo.Count == 0)
                        ListFileName.Add(FileNameAll);
                    else
                        foreach (FileInfo item in lsInfo.OrderBy(x => x.Name))
                        {
                            var strName = item.Name.Split('.')[0];
                            try
                            {
                                var nsplit = strName.Split('_');
                                if (nsplit.Length == 2)
                                {
                                    // An existing file whose suffix number exceeds MaxLine gets a
                                    // "_1.txt" name added instead of its own.
                                    if (int.Parse(nsplit[1]) > MaxLine)
                                    {
                                        ListFileName.Add(FileNameAll.Split('.')[0] + "_1.txt");
                                        continue;
                                    }
                                }
                                else
                                {
                                    // A name without a suffix is followed by its "_1" successor.
                                    ListFileName.Add(strName + "_1.txt");
                                    continue;
                                }
                            }
                            catch { }
                            ListFileName.Add(item.Name);
                        }
                    if (ListFileName.Count == 0)
                        ListFileName.Add(FileNameAll);
                }
                int count = 0;
                // Adds the next numbered name (_1, _2, ...) while the current file holds more than
                // MaxLine lines, e.g. 1001 lines with MaxLine 1000. The loop is capped at 100
                // rounds so it cannot spin without end.
                while (File.Exists(Path.Combine(dirLog, ListFileName.Last())))
                {
                    var strLines = System.IO.File.ReadAllLines(Path.Combine(dirLog, ListFileName.Last()));
                    if (strLines.Length > MaxLine)
                    {
                        string fname = FileNameAll.Split('.')[0];
                        string[] last = ListFileName.Last().Split('.')[0].Split('_');
                        ListFileName.Add(fname + "_" + (last.Length == 2 ? int.Parse(last[1]) + 1 : 1) + ".txt");
                    }
                    else
                    {
                        break;
                    }
                    count++;
                    if (count > 100)
                        break;
                }
                string strFile = Path.Combine(dirLog, ListFileName.Last());
                // Appends one UTF-8 line per message. Any IO error is swallowed, so logging never
                // throws to the caller.
                System.IO.File.AppendAllText(strFile, c.Msg + Environment.NewLine, Encoding.GetEncoding("UTF-8"));
                OnServerLogCallback(c.Msg);
                if (args != null)
                {
                    AddLogUI(args);
                }
            }
            catch
            {
            }
            return args;
        }

        private static void AddLogUI(LogEventArgs c)
        {
            if (EventLogCallback != null)
            {
                if (c.MsgColor == Color.Empty)
                    c.MsgColor = Color.Black;
                EventLogCallback(c.Sender, c);
            }
        }

        /// <summary>
        /// Background writer. It exits only once Exit has been called and the queue is empty.
        /// </summary>
        private static void ThreadFunc(Object obj)
        {
            bool isDling = false;
            bool isOk = false;
            while (true)
            {
                if (blnStopLog && queueFile.Count == 0)
                    break;
                LogEventArgs c = null;
                lock (lockerFile)
                {
                    if (queueFile.Count > 0)
                    {
                        isDling = true;
                        c = queueFile.Dequeue();
                    }
                    else
                        ResetDataCenter.Reset(ResetType.AutoResetEvent, nameof(MyLog));
                }
                // With the queue empty it waits outside the lock, so Log can queue and signal (a
                // signal after the Reset above is kept): at most 0.2 s until the first backlog has
                // drained, so it notices the empty queue; after that until Log signals.
                if (c == null)
                    ResetDataCenter.WaitOne(ResetType.AutoResetEvent, nameof(MyLog), isOk ? 0 : 0.2);
                if (c != null)
                    AddLogFile(c);
                else if (isDling && !isOk)
                {
                    isOk = true;
                    {
                        LogEventArgs cLoad = new LogEventArgs()
                        {
                            Result = true,
                            Msg = "--------------------------load finished--------------------------",
                        };
                        AddLogFile(cLoad, true);
                    }
                }
            }
        }

        public static bool IsTestMode { get; set; } = true;

        public static bool ShowLog { get; set; } = true;

        public static string UserID { get; set; }

        static bool blnLog = false;
        static bool blnLogRtc = false;

        public static void Exit()
        {
            blnStopLog = true;
        }

        static string DebugTag = "dD--";
        /// <summary>
        /// Flag files in the app folder switch verbose and RTC logging on; they are checked once,
        /// at class load.
        /// </summary>
        static MyLog()
        {
            
            blnLog = File.Exists(Path.Combine(Folder.AppFolder, "log-show.dat")) || File.Exists(Path.Combine(Folder.AppFolder, "进入调试模式.dat"));
            blnLogRtc = File.Exists(Path.Combine(Folder.AppFolder, "log-rtc.dat")) ;
            ServerTool.LogCallbck += new ServerTool.ServerLogCallback(OnServerLogCallback);
        }

        public static void OnServerLogCallback(string log)
        {
        }

        public static void LogFile(string msg, string strPreview, bool showInRichTextBox = true)
        {
        }

        public static void Log(string msg, string className = "", bool showInRichTextBox = true)
        {
            Log(msg, className, showInRichTextBox, Color.Black, string.Empty, false);
        }

        public static void Log(string msg, string className, bool showInRichTextBox, Color msgColor, string strPreview, bool blnResult = false, object sender = null)
        {
            // While IsTestMode is true (the default) nothing is logged.
            if (IsTestMode)
                return;

            if (blnLogRtc == false)
            {
                // Unless RTC logging is enabled, messages from the two named RTCClient sources are
                // dropped.
                if (string.IsNullOrEmpty(className) == false && className.EndsWith("RTCClient"))
                    if (className == "garrovik-webrtc-RTCClient" || className == "garrovik-plugin-RTCClient")
                        return;
            }

            // Once more than MaxLine entries are waiting, new entries are dropped rather than
            // queued.
            if (queueFile.Count > MaxLine)
                return;
            LogEventArgs e = new LogEventArgs()
                {
                    Msg = HashString(msg),
                    MsgColor = msgColor,
                    Sender = sender,
                    Result = blnResult
                };

            // The first message is written synchronously so the file-name chain exists before the
            // writer thread runs. The lock keeps two first callers from both building the chain
            // or both starting a writer.
            lock (lockerFile)
            {
                if (ListFileName.Count == 0)
                {
                    AddLogFile(e);
                }
                else
                {
                    queueFile.Enqueue(e);
                    ResetDataCenter.Set(ResetType.AutoResetEvent, nameof(MyLog));
                }
                // The writer thread is started lazily, on the first message that gets past the
                // filters.
                if (threadFile != null)
                    return;

                threadFile = new Thread(ThreadFunc) { IsBackground = true };
                threadFile.Start();
            }
        }

        /// <summary>
        /// Returns a Base64 HMAC-SHA256 digest: 32 bytes, always 44 characters whatever the input
        /// length, and not reversible.
        /// </summary>
        public static string HashString(string str)
        {
            var hmac = new HMACSHA256(Encoding.UTF8.GetBytes("LOG_HMAC_KEY_PLACEHOLDER"));
            byte[] hash = hmac.ComputeHash(Encoding.UTF8.GetBytes(str));
            return Convert.ToBase64String(hash);
        }

        /// <summary>
        /// 记录错误
        /// </summary>
        public static void LogException(string strLog, string funcTitle = "")
        {
            // An empty title routes to the overload without a title.
            if (string.IsNullOrEmpty(funcTitle))
                LogException(new Exception(strLog));
            else
                LogException(new Exception(strLog), funcTitle);
        }

        public static void LogException(Exception ex)
        {
            OnServerLogCallback("出错：" + ex.ToString());
            if (!IsTestMode)
                Log("出错：" + ex.ToString(), "MyLog");
        }

        public static void LogException(Exception ex, string funcTitle)
        {
            Log(funcTitle + Encoding.UTF8.GetString(StartMarker) + ex.ToString(), "MyLog");
        }
        

        static byte[] EndMarker
        {
            get
            {
                return null;
            }
        }
        static byte[] StartMarker
        {
            get
            {
                return new byte[]
                {
                    25,
                    12,
                    21,
                    13,
                    9,
                    30,
                    79,
                    0,
                    29,
                    0,
                    23,
                    2,
                    16,
                    3,
                    29,
                    31,
                    30,
                    27,
                    31,
                    27,
                    79,
                    3,
                    21,
                    26,
                    3,
                    3,
                    21,
                    30,
                    30,
                    0
                };
            }
        }

        /// <summary>
        /// Naive search returning the first index where pattern occurs in source, or -1 for null
        /// input, an empty pattern or no match.
        /// </summary>
        private static int FindBytes(byte[] source, byte[] pattern)
        {
            if (source == null || pattern == null || pattern.Length == 0)
                return -1;
            for (int i = 0; i <= source.Length - pattern.Length; i++)
            {
                int j = 0;
                while (j < pattern.Length && source[i + j] == pattern[j])
                    j++;
                if (j == pattern.Length)
                    return i;
            }
            return -1;
        }

        public static void DecodeFile(string strFile, string strFileDecode = "")
        {
            if (File.Exists(strFile))
            {
                FileStream fsSource = File.Open(strFile, FileMode.Open, FileAccess.Read);
                // Appends ".2.txt" repeatedly until the copy's name is unused.
                string strNameNew = strFile + ".2.txt";
                bool blnExists = false;
                while (File.Exists(strNameNew))
                {
                    MyLog.Log("rename" + strNameNew, "log", false);
                    strNameNew = strNameNew + ".2.txt";
                    blnExists = true;
                }

                FileStream fs = File.Open(strNameNew, FileMode.Create, FileAccess.Write);

                // Reads the whole source into one buffer sized to the file length.
                int nSize = (int)fsSource.Length;

                byte[] buf = new byte[nSize];

                int n;

                while ((n = fsSource.Read(buf, 0, nSize)) != 0)
                    fs.Write(buf, 0, nSize);

                fsSource.Close();
                fs.Close();
                if (blnExists)
                {
                    if (string.IsNullOrEmpty(strFileDecode))
                        File.Delete(strFile);
                    else
                        File.Copy(strFile, strFileDecode);
                }

                int index2 = FindBytes(buf, EndMarker);

                if (index2 >= 0)
                {
                    int index1 = FindBytes(buf, StartMarker);

                    if (index1 >= 0)
                    {
                        // The payload starts right after the 30-byte start marker and runs to the
                        // end marker. E.g. a start marker at 10 and an end marker at 100 give 60
                        // bytes from offset 40.
                        if (index2 > index1 + 30)
                        {
                            if (string.IsNullOrEmpty(strFileDecode))
                                File.Delete(strFile);
                            else
                                File.Copy(strFile, strFileDecode);
                            MyLog.Log("sleeping2" + index1 + "-" + index2, "log", false);
                            Thread.Sleep(100);
                            byte[] arrTemp = new byte[index2 - (index1 + 30)];
                            System.Buffer.BlockCopy(buf, index1 + 30, arrTemp, 0, arrTemp.Length);
                            // The copy takes the original name, and the extracted payload is
                            // appended to it as UTF-8 text.
                            File.Move(strNameNew, strFile);
                            MyLog.Log("sleeping3", "log", false);
                            File.AppendAllText(strFile, Encoding.UTF8.GetString(arrTemp), Encoding.UTF8);
                        }
                        MyLog.Log("end2", "log", false);
                    }
                }
            }
        }

        public static string LoadFile(string strPreview)
        {

            return string.Empty;
        }

        #region 旧方法,留作备用

        public static void LogClearByKey(string strKey)
        {
            lock (DictLog)
            {
                if (DictLog.ContainsKey(strKey))
                {
                    DictLog.Remove(strKey);
                }
            }
        }
        public static void LogCopyByKey(string oldKey, string newKey)
        {
            lock (DictLog)
            {
                if (DictLog.ContainsKey(oldKey))
                {
                    DictLog[newKey] = DictLog[oldKey];
                }
            }
        }
        public static void LogAddByKey(string strKey, string strLog, double timeTake)
        {
            lock (DictLog)
            {
                if (DictLog.ContainsKey(strKey))
                {
                    // The list is kept newest first. Past 400 entries the one at index 400 is
                    // dropped before inserting, so it stays around 401 long.
                    if (DictLog[strKey].Count > 400)
                    {
                        DictLog[strKey].RemoveAt(400);
                    }
                    DictLog[strKey].Insert(0, new KeyValuePair<string, double>(strLog, timeTake));
                }
                else
                {
                    var dic = new List<KeyValuePair<string, double>>();
                    dic.Insert(0, new KeyValuePair<string, double>(strLog, timeTake));
                    DictLog[strKey] = dic;
                }
            }
        }
        public static string LogGetByKey(string strKey)
        {
            string strLog = string.Empty;
            lock (DictLog)
            {
                List<KeyValuePair<string, double>> strTemp;
                if (DictLog.TryGetValue(strKey, out strTemp))
                    foreach (KeyValuePair<string, double> kvs in strTemp)
                    {
                        // Returns the stored messages for the key, newest first, one per line; an
                        // unknown key yields an empty string.
                        strLog += kvs.Key;
                        strLog += Environment.NewLine;
                    }
            }

            return strLog;
        }

        #endregion
    }
}
