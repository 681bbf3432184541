/*
 * Plain in-memory description of a merged forwarded message: source sender, times, type, chat
 * names, thumbnail and data paths, title and link. It has no ProtoContract attributes, so the
 * protobuf-net contracts here do not serialize it.
 */
using System.IO.Compression;

namespace iWechatAssistant
{
    public class MergerForwardInfo
    {
        /// <summary>
        /// 本消息对应的唯一id
        /// </summary>
        public string MsgId { get; set; }
        /// <summary>
        /// 聊天记录源发送人昵称
        /// </summary>
        public string Sourcename { get; set; }

        /// <summary>
        /// source时间
        /// </summary>
        public string Sourcetime { get; set; }
        public string Datadesc { get; set; }
        public string SrcMsgLocalid { get; set; }
        public string MsgType { get; set; }
        /// <summary>
        /// This is the only numeric property; every other value, including sizes and local ids, is
        /// kept as a string.
        /// </summary>
        public long SrcMsgCreateTime { get; set; }
        public string SrcChatname { get; set; }
        public string Realchatname { get; set; }
        public string Thumbsourcepath { get; set; }
        public string Thumbsize { get; set; }
        public string Datasourcepath { get; set; }
        public string Title { get; set; }
        public string Link { get; set; }
    }
}
