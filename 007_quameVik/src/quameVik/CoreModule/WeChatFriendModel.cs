using quameVik;
using ProtoBuf;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule
{
	/// <summary>
	/// Fields are serialized by their ProtoMember numbers, not names; renumbering breaks reading
	/// previously written data.
	/// </summary>
	[ProtoContract, ComVisible(true)]
	public class WeChatFriendModel
	{
		/// <summary>
		///名称
		/// </summary>
		[ProtoMember(1)]
		public string strName;

		/// <summary>
		/// 微信ID
		/// </summary>
		[ProtoMember(2)]
		public string strWeChatID;

		/// <summary>
		/// 昵称
		/// </summary>
		[ProtoMember(3)]
		public string strNickName;
	}
}
