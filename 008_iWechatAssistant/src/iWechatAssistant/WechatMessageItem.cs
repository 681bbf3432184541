/*
 * Protobuf-net contracts for one chat message and its Android voice payloads. WechatMessageItem
 * serializes the type, id, sender, receiver, content, status, two long time values, media file
 * names and voice entries under fixed member numbers. Its other fields, such as the DateTime copy,
 * the chat type, the server message and the cache directories, exist only in memory.
 * WechatMessageAndroidVoiceMsg pairs a length with the raw voice bytes.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using AppUnion.LogerFactory;
using ProtoBuf;
using System.IO.Compression;
using ProtoBuf.Meta;

namespace iWechatAssistant
{
    /// <summary>
    /// Member numbers are 1 to 7, 11, 13 and 16, and they are not contiguous; reusing or
    /// renumbering them would make stored data decode into the wrong fields.
    /// </summary>
    [ProtoContract]
    public class WechatMessageItem
    {
        /// <summary>
        /// 消息类型
        /// </summary>
        [ProtoMember(1)]
        private int messageType;

        /// <summary>
        /// 消息ID
        /// </summary>
        [ProtoMember(2)]
        private string messageId;

        /// <summary>
        /// 发送ID
        /// </summary>
        [ProtoMember(3)]
        private string sendId;

        /// <summary>
        /// 接收ID
        /// </summary>
        [ProtoMember(4)]
        private string receiveId;

        /// <summary>
        /// 消息内容
        /// </summary>
        [ProtoMember(5)]
        private string messageContent;

        /// <summary>
        /// 消息发送状态
        /// </summary>
        [ProtoMember(6)]
        private int status;

        /// <summary>
        /// DateTime.Now
        /// </summary>
        [ProtoMember(7)]
        private long messageDateTime;

        /// <summary>
        /// 时间戳
        /// </summary>
        [ProtoMember(16)]
        private long messageDateTimeStamp;

        /// <summary>
        /// 文件路径列表：包括语音、图片和视频
        /// </summary>
        [ProtoMember(11, DataFormat = DataFormat.Group)]
        private List<string> mediaFileNames;

        /// <summary>
        /// Android数据库中包含音频信息的内容
        /// </summary>
        [ProtoMember(13, DataFormat = DataFormat.Group)]
        private List<WechatMessageAndroidVoiceMsg> androidVoiceMsgList;

        /// <summary>
        /// This field is not serialized and is independent of MessageDateTime; nothing here keeps
        /// the two in step.
        /// </summary>
        private DateTime messageDT;

        /// <summary>
        /// Starts as SociaChatType.Empty and is not serialized, so its value is not carried through
        /// a protobuf round trip.
        /// </summary>
        private SociaChatType sociaType = SociaChatType.Empty;

        /// <summary>
        /// 从数据库（Wechat.db）或（MM.sqlite）中取出来的原始消息内容，用于再加载
        /// </summary>
        private string originalMessageContent;
        /// <summary>
        /// 消息显示标题
        /// </summary>
        private string msgShowTitle;

        /// <summary>
        /// 服务端消息
        /// </summary>
        private WechatMessageItem svrMsg;

        /// <summary>
        /// 消息类型
        /// </summary>
        public int MessageType
        {
            get { return messageType; }
            set { messageType = value; }
        }
        /// <summary>
        /// 消息ID
        /// </summary>
        public string MessageId
        {
            get { return messageId; }
            set { messageId = value; }
        }

        /// <summary>
        /// 发送ID
        /// </summary>
        public string SendId
        {
            get { return sendId; }
            set { sendId = value; }
        }
        /// <summary>
        /// 接收ID
        /// </summary>
        public string ReceiveId
        {
            get { return receiveId; }
            set { receiveId = value; }
        }
        /// <summary>
        /// 消息内容
        /// </summary>
        public string MessageContent
        {
            get { return messageContent; }
            set { messageContent = value; }
        }
        /// <summary>
        /// 消息发送状态
        /// </summary>
        public int Status
        {
            get { return status; }
            set { status = value; }
        }

        /// <summary>
        /// Raw long from member 7; no conversion to or from MessageDT happens here.
        /// </summary>
        public long MessageDateTime
        {
            get { return messageDateTime; }
            set { messageDateTime = value; }
        }

        public DateTime MessageDT
        {
            get { return messageDT; }
            set { messageDT = value; }
        }

        /// <summary>
        /// 文件路径列表：包括语音、图片和视频
        /// </summary>
        public List<string> MediaFileName
        {
            // Returns the stored list reference itself, which is null until assigned or
            // deserialized, so a caller that edits it changes this item's contents.
            get { return mediaFileNames; }
            set { mediaFileNames = value; }
        }

        /// <summary>
        /// Android数据库中包含音频信息的内容
        /// </summary>
        public List<WechatMessageAndroidVoiceMsg> AndroidVoiceMsgList
        {
            get { return androidVoiceMsgList; }
            set { androidVoiceMsgList = value; }
        }

        /// <summary>
        /// 会话类型
        /// </summary>
        public SociaChatType SociaChatType
        {
            get { return sociaType; }
            set { sociaType = value; }
        }

        /// <summary>
        /// 消息中的图片缩略图的存储目录
        /// </summary>
        public string MediaCacheThumbPath
        {
            // These auto-properties have no ProtoMember attribute, so the thumbnail and full-size
            // cache directories are not serialized.
            get;
            set;
        }

        /// <summary>
        /// 消息中的图片原图或视频的存储目录
        /// </summary>
        public string MediaCacheBigPath
        {
            get;
            set;
        }

        /// <summary>
        /// 服务端消息
        /// </summary>
        public WechatMessageItem SvrMsg
        {
            // A nested WechatMessageItem kept only in memory; it can reference another item, and
            // nothing here limits how long that chain grows.
            get { return svrMsg; }
            set { svrMsg = value; }
        }
    }

    /// <summary>
    /// Voice entry from an Android database; MessageLength is stored apart from
    /// ArrayMessageContent, and nothing checks that it matches the array's length.
    /// </summary>
    [ProtoContract]
    public class WechatMessageAndroidVoiceMsg
    {
        /// <summary>
        /// 语音内容的长度（在Android数据库中）
        /// </summary>
        [ProtoMember(1)]
        private long messageLength;

        /// <summary>
        /// 语音内容（在Android数据库中）
        /// </summary>
        [ProtoMember(2, DataFormat = DataFormat.Group)]
        private byte[] arrayMessageContent;

        /// <summary>
        /// 语音内容的长度（在Android数据库中）
        /// </summary>
        public long MessageLength
        {
            get { return messageLength; }
            set { messageLength = value; }
        }
        /// <summary>
        /// 语音内容（在Android数据库中）
        /// </summary>
        public byte[] ArrayMessageContent
        {
            // Returns the same array instance, not a copy, so writes through it change this entry.
            get { return arrayMessageContent; }
            set { arrayMessageContent = value; }
        }
    }
}
