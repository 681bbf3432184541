/*
 * Carries one usage record as a flat set of string properties, each backed by a private field.
 * protobuf-net reads the ProtoContract and ProtoMember tags on those private fields.
 * XmlSerializer, which skActionHelper uses to store items in its table, works from the public
 * read/write properties, so both formats carry the same values. Every member is optional, so a
 * field left null is left out of the protobuf output.
 */
using System;
using ProtoBuf;

namespace quameVik.CoreModule
{
    [ProtoContract]
    public class skActionItem
    {
        #region 属性
        /// <summary>
        /// 产品名称
        /// </summary>
        [ProtoMember(1, IsRequired = false)]
        private string mProductType;
        /// <summary>
        /// Tags 1 to 31 identify fields in protobuf data; changing a number, or reusing one for a
        /// different field, breaks reading data already written with the old numbering.
        /// </summary>
        public string ProductType
        {
            get { return mProductType; }
            set { mProductType = value; }
        }
        /// <summary>
        /// 产品版本
        /// </summary>
        [ProtoMember(2, IsRequired = false)]
        private string mProductVersion;
        public string ProductVersion
        {
            get { return mProductVersion; }
            set { mProductVersion = value; }
        }
        /// <summary>
        /// 产品源（针对不同媒体的标识，如视频直接定义为Cache）
        /// </summary>
        [ProtoMember(3, IsRequired = false)]
        private string mSource;
        public string Source
        {
            get { return mSource; }
            set { mSource = value; }
        }
        /// <summary>
        /// 频道（跟产品定义一致，渠道号）
        /// </summary>
        [ProtoMember(4, IsRequired = false)]
        private string mChannel;
        /// <summary>
        /// Filled by skActionHelper.CreateActionItem from the helper's Channel field.
        /// </summary>
        public string Channel
        {
            get { return mChannel; }
            set { mChannel = value; }
        }
        /// <summary>
        /// 用户ID
        /// </summary>
        [ProtoMember(5, IsRequired = false)]
        private string mUserID;
        public string UserID
        {
            get { return mUserID; }
            set { mUserID = value; }
        }
        /// <summary>
        /// 时区，GMT格式
        /// </summary>
        [ProtoMember(6, IsRequired = false)]
        private string mTimeZone;
        public string TimeZone
        {
            get { return mTimeZone; }
            set { mTimeZone = value; }
        }
        /// <summary>
        /// 语言，格式请查询
        /// </summary>
        [ProtoMember(7, IsRequired = false)]
        private string mLanguage;
        public string Language
        {
            get { return mLanguage; }
            set { mLanguage = value; }
        }
        /// <summary>
        /// 行为发生时间：
        /// </summary>
        [ProtoMember(8, IsRequired = false)]
        private string mActionTime;
        /// <summary>
        /// skActionHelper stamps this as year-month-day hour:minute:second with no zero padding
        /// before posting.
        /// </summary>
        public string ActionTime
        {
            get { return mActionTime; }
            set { mActionTime = value; }
        }
        /// <summary>
        /// 行为分组
        /// </summary>
        [ProtoMember(9, IsRequired = false)]
        private string mActionGroup;
        /// <summary>
        /// skActionHelper stores an skActionGroup name here, such as action_main for the timer's
        /// count items.
        /// </summary>
        public string ActionGroup
        {
            get { return mActionGroup; }
            set { mActionGroup = value; }
        }
        /// <summary>
        /// 行为枚举类型
        /// </summary>
        [ProtoMember(10, IsRequired = false)]
        private string mActionType;
        /// <summary>
        /// Items built by skActionHelper carry the count name here, and PostDataThread throttles
        /// items of that type to one per 60 seconds.
        /// </summary>
        public string ActionType
        {
            get { return mActionType; }
            set { mActionType = value; }
        }
        /// <summary>
        /// 行为键
        /// </summary>
        [ProtoMember(11, IsRequired = false)]
        private string mActionKey;
        /// <summary>
        /// Holds an skActionKey name when built by Add, or Action_main_ plus the current page for
        /// the timer's item.
        /// </summary>
        public string ActionKey
        {
            get { return mActionKey; }
            set { mActionKey = value; }
        }
        /// <summary>
        /// 行为键值（暂定为字符串，原则 尽量不要考虑叠加）
        /// 间隔时间
        /// </summary>
        [ProtoMember(12, IsRequired = false)]
        private string mActionValue;
        /// <summary>
        /// Add fills this from value.ToString() and leaves it null when no value is passed.
        /// </summary>
        public string ActionValue
        {
            get { return mActionValue; }
            set { mActionValue = value; }
        }

        /// <summary>
        /// PostData in skActionHelper reads a tag of the same name from the posted stream rather
        /// than from this property.
        /// </summary>
        [ProtoMember(13, IsRequired = false)]
        private string mErrMsg;
        public string ErrMsg
        {
            get { return mErrMsg; }
            set { mErrMsg = value; }
        }

        /// <summary>
        /// 设备ID
        /// </summary>
        [ProtoMember(14, IsRequired = false)]
        private string mDeviceID;
        public string DeviceID
        {
            get { return mDeviceID; }
            set { mDeviceID = value; }
        }
        /// <summary>
        /// 手机型号
        /// </summary>
        [ProtoMember(15, IsRequired = false)]
        private string mDeviceType;
        /// <summary>
        /// Add sets this to the device's model name, or none when there is no device or the name is
        /// blank.
        /// </summary>
        public string DeviceType
        {
            get { return mDeviceType; }
            set { mDeviceType = value; }
        }
        /// <summary>
        /// 手机生产厂商
        /// </summary>
        [ProtoMember(16, IsRequired = false)]
        private string mManufacturer;
        /// <summary>
        /// Gets the same none default as DeviceType, taken from the device's manufacturer.
        /// </summary>
        public string Manufacturer
        {
            get { return mManufacturer; }
            set { mManufacturer = value; }
        }
        /// <summary>
        /// Mac地址
        /// </summary>
        [ProtoMember(17, IsRequired = false)]
        private string mMac;
        /// <summary>
        /// Copied from skActionHelper.MacAddress.
        /// </summary>
        public string Mac
        {
            get { return mMac; }
            set { mMac = value; }
        }
        /// <summary>
        /// ios版本
        /// </summary>
        [ProtoMember(18, IsRequired = false)]
        private string mUserAgent;
        public string UserAgent
        {
            get { return mUserAgent; }
            set { mUserAgent = value; }
        }
        /// <summary>
        /// PC_Version-APP-20131121
        /// </summary>
        [ProtoMember(19, IsRequired = false)]
        private string mPC_Version;
        public string PC_Version
        {
            get { return mPC_Version; }
            set { mPC_Version = value; }
        }
        /// <summary>
        /// PC_UUID
        /// </summary>
        [ProtoMember(20, IsRequired = false)]
        private string mPC_UUID;
        public string PC_UUID
        {
            get { return mPC_UUID; }
            set { mPC_UUID = value; }
        }
        /// <summary>
        /// PC_SN
        /// </summary>
        [ProtoMember(21, IsRequired = false)]
        private string mPC_SN;
        public string PC_SN
        {
            get { return mPC_SN; }
            set { mPC_SN = value; }
        }
        /// <summary>
        /// PC_Language
        /// </summary>
        [ProtoMember(22, IsRequired = false)]
        private string mPC_Language;
        public string PC_Language
        {
            get { return mPC_Language; }
            set { mPC_Language = value; }
        }
        /// <summary>
        /// PC_IP
        /// </summary>
        [ProtoMember(23, IsRequired = false)]
        private string mPC_IP;
        public string PC_IP
        {
            get { return mPC_IP; }
            set { mPC_IP = value; }
        }
        /// <summary>
        /// PC_Name
        /// </summary>
        [ProtoMember(24, IsRequired = false)]
        private string mPC_Name;
        public string PC_Name
        {
            get { return mPC_Name; }
            set { mPC_Name = value; }
        }
        /// <summary>
        /// RunID
        /// </summary>
        [ProtoMember(25, IsRequired = false)]
        private string mRunID;
        public string RunID
        {
            get { return mRunID; }
            set { mRunID = value; }
        }
        /// <summary>
        /// RunIndex
        /// </summary>
        [ProtoMember(26, IsRequired = false)]
        private string mRunIndex;
        public string RunIndex
        {
            get { return mRunIndex; }
            set { mRunIndex = value; }
        }
        /// <summary>
        /// ActionPage
        /// </summary>
        [ProtoMember(27, IsRequired = false)]
        private string mActionPage;
        /// <summary>
        /// Set by skActionHelper to Action_main_ or Action_Interface_ followed by the current page
        /// name.
        /// </summary>
        public string ActionPage
        {
            get { return mActionPage; }
            set { mActionPage = value; }
        }
        /// <summary>
        /// 目前传的是USB协议的
        /// </summary>
        [ProtoMember(28, IsRequired = false)]
        private string mDeviceVersion;
        /// <summary>
        /// Add fills this from PpdOperation.GetUsbVersion for the device's model name, or 2.0 when
        /// there is no device.
        /// </summary>
        public string DeviceVersion
        {
            get { return mDeviceVersion; }
            set { mDeviceVersion = value; }
        }

        /// <summary>
        /// New members must take a tag above 31, the highest in use, so that existing numbers keep
        /// their meaning.
        /// </summary>
        [ProtoMember(29, IsRequired = false)]
        private string mDeviceVersionInternal;
        public string DeviceVersionInternal
        {
            get { return mDeviceVersionInternal; }
            set { mDeviceVersionInternal = value; }
        }

        [ProtoMember(30, IsRequired = false)]
        private string mRunTime;
        public string RunTime
        {
            get { return mRunTime; }
            set { mRunTime = value; }
        }

        /// <summary>
        /// Copied from skActionHelper.Bluetooth when an item is created.
        /// </summary>
        [ProtoMember(31, IsRequired = false)]
        private string mPC_Bluetooth;
        public string PC_Bluetooth
        {
            get { return mPC_Bluetooth; }
            set { mPC_Bluetooth = value; }
        }
        #endregion
    }
}
