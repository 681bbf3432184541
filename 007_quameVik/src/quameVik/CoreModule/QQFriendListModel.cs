/*
 * Top-level protobuf-net message pairing an account number with its friend groups.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;

using ProtoBuf;
namespace quameVik.CoreModule
{
    [System.Runtime.InteropServices.ComVisible(true)]
    [ProtoContract]
    public class QQFriendListModel
    {
        /// <summary>
        /// Null until assigned; deserialization builds it from repeated tag-2 entries.
        /// </summary>
        [ProtoMember(2)]
        public List<QQFriendGroupModel> ListQQFiriendGroup;
        [ProtoMember(3)]
        public string QQNO;
      
    }
}
