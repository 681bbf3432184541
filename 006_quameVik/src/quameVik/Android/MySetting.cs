/*
 * Keeps three small JSON files in the documents folder: trusted devices, recently used device
 * codes and per-user push progress. The two device lists are loaded into static properties when
 * the class is first used and then live in memory. Each public Add, Remove, Edit or Clear method
 * changes the in-memory list and then rewrites that whole file. Read and write errors are logged
 * and swallowed, so a missing or unreadable file gives an empty list, and a failed write leaves
 * memory and disk out of step. Push progress is not cached; every call goes through a new
 * JsonArtCtrl.
 */
using quameVik.CoreFoundation;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace quameVik.Android
{
    public class MySetting
    {
        #region Data
        /// <summary>
        /// These paths must stay declared above TrustDevices and HistroyDevices, because static
        /// field initializers run in textual order and the list initializers read the files through
        /// these paths.
        /// </summary>
        private static String StrTrustFileName = Path.Combine(Folder.DocumentFolder, "TrustDevice.json");
        private static String StrHistoryFileName = Path.Combine(Folder.DocumentFolder, "HistroyDevice.json");
        private static String PushFileName = Path.Combine(Folder.DocumentFolder, "PushConfig.json");

        /// <summary>
        /// Setting this property swaps the list without writing the file; only the methods below
        /// persist changes.
        /// </summary>
        public static List<TrustDevice> TrustDevices { get; set; } = GetDeviceConfig();
        public static List<HistroyDevice> HistroyDevices { get; set; } = GetHistroyConfig();


        public class TrustDevice
        {
            private String _UniqueId;
            public String UniqueId
            {
                get => _UniqueId;
                set => _UniqueId = value;
            }

            private String _Name;
            public String Name
            {
                get { return _Name; }
                set { _Name = value; }
            }

            public String DeviceJson
            {
                get
                {
                    return MyJson.ToJsonString(this);
                }
            }

            public TrustDevice()
            {

            }
            /// <summary>
            /// Only UniqueId and Name are taken from the parsed object, so it accepts the same JSON
            /// that DeviceJson produces.
            /// </summary>
            public TrustDevice(String deviceJson)
            {
                this._UniqueId = MyJson.FromJson<TrustDevice>(deviceJson).UniqueId;
                this._Name = MyJson.FromJson<TrustDevice>(deviceJson).Name;
            }
        };

        public class HistroyDevice
        {
            private String _Code;
            public String Code
            {
                get { return _Code; }
                set { _Code = value; }
            }

            private String _Name;
            public String Name
            {
                get { return _Name; }
                set { _Name = value; }
            }

            public String DeviceJson
            {
                get
                {
                    return MyJson.ToJsonString(this);
                }
            }

            public HistroyDevice()
            {
            }
            public HistroyDevice(String histroyJson)
            {
                this._Code = MyJson.FromJson<HistroyDevice>(histroyJson).Code;
                this._Name = MyJson.FromJson<HistroyDevice>(histroyJson).Name;
            }
        };
        #endregion data

        #region Function TrustDevice
        /// <summary>
        /// 从文件获取可信设备 Json
        /// </summary>
        public static List<TrustDevice> GetDeviceConfig()
        {
            // Starting with an empty list means a read or parse exception still returns a usable
            // list rather than throwing.
            List<TrustDevice> trustDevice = new List<TrustDevice>();

            try
            {
                String json = File.ReadAllText(StrTrustFileName);
                trustDevice = MyJson.FromJson<List<TrustDevice>>(json);
            }
            catch (Exception ex)
            {
                Common.LogException(ex, "GetDeviceConfig");
            }
            return trustDevice;
        }
        /// <summary>
        /// The whole list is serialized and the file overwritten; an exception is only logged, so
        /// callers cannot tell that the write failed.
        /// </summary>
        private static void WriteDeviceConfig()
        {
            try
            {
                var json = MyJson.ToJsonString(TrustDevices);
                File.WriteAllText(StrTrustFileName, json);
            }
            catch (Exception ex)
            {
                Common.LogException(ex, "WriteDeviceConfig");
            }
        }
        public static void TrustDevicesAdd(String uniqueId, String name)
        {
            // A duplicate id is ignored: the existing entry keeps its old name and the file is not
            // rewritten.
            if (TrustDevices.Any(t => t.UniqueId == uniqueId))
            {
                return;
            }
            TrustDevices.Add(new TrustDevice { UniqueId = uniqueId, Name = name });
            WriteDeviceConfig();
        }
        public static void TrustDevicesRemove(String uniqueId)
        {
            TrustDevices.RemoveAll(f => f.UniqueId == uniqueId);
            WriteDeviceConfig();

        }
        /// <summary>
        /// Remove-then-append works as an upsert. An unknown id is added, and a known one moves to
        /// the end of the list with its new name.
        /// </summary>
        public static void TrustDevicesEdit(String uniqueId, String name)
        {
            TrustDevices.RemoveAll(r => r.UniqueId == uniqueId);
            TrustDevices.Add(new TrustDevice { UniqueId = uniqueId, Name = name });
            WriteDeviceConfig();
        }

        public static void TrustDevicesClear()
        {
            TrustDevices.Clear();
            WriteDeviceConfig();
        }
        #endregion function TrustDevice


        #region Function HistroyDevice
        /// <summary>
        ///  从文件获取历史设备Json
        /// </summary>
        public static List<HistroyDevice> GetHistroyConfig()
        {
            List<HistroyDevice> HistroyDevice = new List<HistroyDevice>();

            try
            {
                String json = File.ReadAllText(StrHistoryFileName);
                HistroyDevice = MyJson.FromJson<List<HistroyDevice>>(json);
            }
            catch (Exception ex)
            {
                Common.LogException(ex, "GetHistroyConfig");
            }
            return HistroyDevice;
        }
        private static void WirteHistroyConfig()
        {
            try
            {
                String json = MyJson.ToJsonString(HistroyDevices);
                File.WriteAllText(StrHistoryFileName, json);
            }
            catch (Exception ex)
            {
                Common.LogException(ex, "WirteHistroyConfig");
            }
        }
        /// <summary>
        /// Builds a most-recent-first list of at most three entries. Example: with [A, B, C],
        /// adding B gives [B, A, C]; adding D then gives [D, B, A, C], and RemoveRange(3, 1) trims
        /// it to [D, B, A].
        /// </summary>
        public static void HistroyDevicesAdd(String code, String name)
        {
            HistroyDevices.RemoveAll(r => r.Code == code);
            HistroyDevices.Insert(0, new HistroyDevice { Code = code, Name = name });

            if (HistroyDevices.Count > 3)
            {
                HistroyDevices.RemoveRange(3, HistroyDevices.Count - 3);
            }
            WirteHistroyConfig();
        }
        public static void HistroyDevicesRemove(String code)
        {
            HistroyDevices.RemoveAll(r => r.Code == code);
            WirteHistroyConfig();
        }
        /// <summary>
        /// An edited or unknown code is appended at the end, so it becomes the oldest in the
        /// recency order.
        /// </summary>
        public static void HistroyDevicesEdit(String code, String name)
        {
            HistroyDevices.RemoveAll(r => r.Code == code);
            HistroyDevices.Add(new HistroyDevice { Code = code, Name = name });
            WirteHistroyConfig();
        }
        public static void HistroyDevicesClear()
        {
            HistroyDevices.Clear();
            WirteHistroyConfig();
        }
        #endregion function HistroyDevice


        #region data push

        /// <summary>
        /// 存储 Push的pid，这个记录表示 处理到哪个pid
        /// 如果包库有丢失，以本地pid为准推送
        /// 如果有新的消息 以服务器pid为准 拉取
        /// </summary>
        public static long GetLastPushMid(String strUserID)
        {
            // Progress is read per user from the "PushProgress" section; any exception is logged
            // and yields 0.
            try
            {
                JsonArtCtrl jac = new JsonArtCtrl(PushFileName);
                return jac.GetLong("PushProgress", strUserID);
            }
            catch (Exception ex)
            {
                Common.LogException(ex);
            }
            return 0;
        }
        public static void SetLastPushMid(String strUserID, long value)
        {
            try
            {
                var jac = new JsonArtCtrl(PushFileName);
                jac.SetLong("PushProgress", strUserID, value);
                jac.Save();
            }
            catch (Exception ex)
            {
                Common.LogException(ex);
            }
        }
        #endregion data Push

        #region data
        /// <summary>
        /// Plain static values that default to 0; nothing in this class loads or saves them.
        /// </summary>
        public static int FirstScreen { get; set; }
        public static int VoiceStatus { get; set; }
        public static int SendMicrophoneStatus { get; set; }
        public static int ReceMicrophoneStatus { get; set; }
        public static int StreamingFPS { get; set; }
        public static int StreamingQuality { get; set; }
        #endregion
    }

}
