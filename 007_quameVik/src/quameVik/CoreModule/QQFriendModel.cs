/*
 * One friend's number, remark and nickname as a protobuf-net contract.
 */
using System.Runtime.InteropServices;
using ProtoBuf;

namespace quameVik.CoreModule
{
    #region 对应实体类
    [System.Runtime.InteropServices.ComVisible(true)]
    [ProtoContract]
    public class QQFriendModel
    {
        [ProtoMember(1)]
        public string QQNO;
        [ProtoMember(2)]
        public string QQRemark;
        /// <summary>
        /// Read from tag 26; renumbering it stops existing data from mapping here.
        /// </summary>
        [ProtoMember(26)]
        public string QQNickName;
    }
    #endregion
}
