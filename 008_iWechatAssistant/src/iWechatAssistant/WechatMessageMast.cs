/*
 * Protobuf-net container for a batch of chat messages: a count in member 1 and the
 * WechatMessageItem list in member 2, in group encoding. The count is stored on its own and is not
 * derived from the list, so whoever fills the container must keep the two consistent.
 */
using System.Collections.Generic;
using ProtoBuf;
using ProtoBuf.Meta;

namespace iWechatAssistant
{
    [ProtoContract]
    public class WechatMessageMast
    {
        /// <summary>
        /// 信息列表的个数
        /// </summary>
        [ProtoMember(1)]
        private int messagegItemCount;

        /// <summary>
        /// 信息列表
        /// </summary>
        [ProtoMember(2, DataFormat = DataFormat.Group)]
        private List<WechatMessageItem> messagegItemList;

        /// <summary>
        /// 消息列表数
        /// </summary>
        public int MessagegItemCount
        {
            get { return messagegItemCount; }
            set { messagegItemCount = value; }
        }
        /// <summary>
        /// 消息列表
        /// </summary>
        public List<WechatMessageItem> MessagegItemList
        {
            get { return messagegItemList; }
            set { messagegItemList = value; }
        }
    }

}
