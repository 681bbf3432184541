/*
 * Protobuf-net contracts describing one backup. BackConfigInfo carries the account and device
 * identifiers, two long values recorded before and during the backup, and a nested BackConfigItem
 * with the device name, device type and operating system details. Each class uses member numbers 1
 * to 5, and changing those numbers would stop data written earlier from decoding into the right
 * fields.
 */
using ProtoBuf;
using ProtoBuf.Meta;

namespace iWechatAssistant
{
    [ProtoContract]
    public class BackConfigInfo
    {
        /// <summary>
        /// 微信唯一标识
        /// </summary>
        [ProtoMember(1)]
        private string wechatId;

        /// <summary>
        /// 设备唯一标识
        /// </summary>
        [ProtoMember(2)]
        private string deviceIndntify;

        /// <summary>
        /// 备份前记录 数据大小
        /// </summary>
        [ProtoMember(3)]
        private long backupPrevTime;

        /// <summary>
        /// 本次备份数据大小
        /// </summary>
        [ProtoMember(4)]
        private long backupTime;

        /// <summary>
        /// 记录信息列表
        /// </summary>
        [ProtoMember(5, DataFormat = DataFormat.Group)]
        private BackConfigItem backConfigList;

        /// <summary>
        ///  备份数据库地址
        /// </summary>
        private string backupDBPath;

        public string WechatId
        {
            get { return wechatId; }
            set { wechatId = value; }
        }

        public string DeviceIndntify
        {
            get { return deviceIndntify; }
            set { deviceIndntify = value; }
        }
        /// <summary>
        /// The nested item is member 5 in group encoding, with start and end markers instead of a
        /// length prefix; it stays null unless it is assigned or present in the data.
        /// </summary>
        public BackConfigItem BackConfigList
        {
            get { return backConfigList; }
            set { backConfigList = value; }
        }

        /// <summary>
        /// Both values are stored as raw longs, and no conversion or unit is applied here.
        /// </summary>
        public long BackupPrevTime
        {
            get { return backupPrevTime; }
            set { backupPrevTime = value; }
        }
        public long BackupTime
        {
            get { return backupTime; }
            set { backupTime = value; }
        }

        /// <summary>
        /// This property has no ProtoMember attribute, so it is not serialized; a deserialized
        /// instance has it null until it is set again.
        /// </summary>
        public string BackupDBPath
        {
            get { return backupDBPath; }
            set { backupDBPath = value; }
        }
    }

    /// <summary>
    /// Device description nested in BackConfigInfo; all five values are plain strings with no
    /// validation, so null and empty values pass through.
    /// </summary>
    [ProtoContract]
    public class BackConfigItem
    {
        /// <summary>
        /// 设备唯一标识
        /// </summary>
        [ProtoMember(1)]
        private string deviceIndntify;
        /// <summary>
        /// 设备名称
        /// </summary>
        [ProtoMember(2)]
        private string deviceName;
        /// <summary>
        /// 设备类型 Mobile
        /// </summary>
        [ProtoMember(3)]
        private string deviceType;
        /// <summary>
        /// 操作系统类型 Android
        /// </summary>
        [ProtoMember(4)]
        private string osType;
        /// <summary>
        /// 操作系统版本
        /// </summary>
        [ProtoMember(5)]
        private string osVersion;

        public string DeviceIndntify
        {
            get { return deviceIndntify; }
            set { deviceIndntify = value; }
        }
        public string DeviceName
        {
            get { return deviceName; }
            set { deviceName = value; }
        }
        public string DeviceType
        {
            get { return deviceType; }
            set { deviceType = value; }
        }
        public string OSType
        {
            get { return osType; }
            set { osType = value; }
        }
        public string OSVersion
        {
            get { return osVersion; }
            set { osVersion = value; }
        }
    }
}
