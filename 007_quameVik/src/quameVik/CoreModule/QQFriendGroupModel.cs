/*
 * Holds one friend group for protobuf-net serialization, with its friends nested under field tag
 * 8.
 */
using System.Collections.Generic;
using ProtoBuf;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [ProtoContract]
    public class QQFriendGroupModel
    {
        /// <summary>
        /// Starts as "99", so it keeps that value when the input lacks tag 1.
        /// </summary>
        [ProtoMember(1)]
        public string QQGroupIndex = "99";
        [ProtoMember(2)]
        public string QQGroupName;
        [ProtoMember(3)]
        public string QQGroupFriendCount;
        [ProtoMember(8)]
        public List<QQFriendModel> ListQQFriend;
      
    }
}
