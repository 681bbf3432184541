using System.Collections.Generic;

namespace iWechatAssistant
{
    /// <summary>
    /// Serialized with protobuf-net; the field numbers, not the names, define the wire format.
    /// </summary>
    [global::ProtoBuf.ProtoContractAttribute()]
    public class WeChatFriendInfoModel
    {
        /// <summary>
        /// Tag 1 is a repeated field. An empty list writes nothing, and it reads back as an empty
        /// list because of the initializer.
        /// </summary>
        [ProtoBuf.ProtoMemberAttribute(1)]
        public List<FriendInfoModel> lstFriendInfoModel = new List<FriendInfoModel>();
    }

    [global::ProtoBuf.ProtoContractAttribute()]
    public class FriendInfoModel
    {
        /// <summary>
        /// Tags 1 and 2 must stay fixed for data that was already saved to remain readable; new
        /// fields need new numbers.
        /// </summary>
        [ProtoBuf.ProtoMemberAttribute(1)]
        public string strWXID;
        [ProtoBuf.ProtoMemberAttribute(2)]

        public string strNickname;
    }
}
