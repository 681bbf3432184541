using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ServiceProcess;
using System.Runtime.InteropServices;
using System.Data.SQLite;

using ICSharpCode.SharpZipLib.Zip;
using Google.ProtocolBuffers;
using ProtoBuf;

using quameVik.Device;
using quameVik.Device.WeChat;
using quameVik.Device.WhatsApp;
using quameVik.Device.LineMessage;
using quameVik.Device.Kik;
using quameVik.Device.SMail;
using quameVik.Android;
using quameVik.iCloud;
using quameVik.Android.WeChat;
using quameVik.Android.iMessage;
using quameVik.Support;
using quameVik.Controls;
using quameVik.Android.Safari;
using quameVik.Device.WXPublic;
using quameVik.Android.WXPublic;

namespace quameVik.CoreModule
{
	/// <summary>
	/// All three fields start as empty strings rather than null, so callers can compare or
	/// concatenate them before sign-in without a null check.
	/// </summary>
	[ComVisible(true)]
	public class UserInfo
	{
		/// <summary>
		/// ComVisible exposes these public fields to COM clients, so renaming or removing one
		/// changes that interface.
		/// </summary>
		public string Account;
		public string UId;
		public string Token;

        public UserInfo()
		{
            Account = "";
            UId = "";
            Token = "";
		}
	}

	/// <summary>
	/// ListRecord and the string fields are initialized inline, so a new instance has an empty list
	/// and empty strings; iPhone and BackupHelper stay null until assigned.
	/// </summary>
	[ComVisible(true)]
	public class IMInstancePara
	{
		/// <summary>
		/// 表示备份设备
		/// </summary>
		public iPhoneDevice iPhone;

		/// <summary>
		/// 记录文件系统目录
		/// </summary>
         public List<MBFileRecord> ListRecord = new List<MBFileRecord>();

		/// <summary>
		/// 表示备份目录
		/// </summary>
		public string BackupFolder = string.Empty;

		/// <summary>
		/// 表示产品sku
		/// </summary>
		public string AppSKU = string.Empty;

		/// <summary>
		/// 表示是否完成备份
		/// </summary>
		public bool IsFullBackup = false;

		/// <summary>
		/// 表示备份类型
		/// </summary>
		public AloneBackupType BackupType = AloneBackupType.None;

		/// <summary>
		/// 表示备份辅助信息
		/// </summary>
		public BackupHelper BackupHelper;

		/// <summary>
		/// 导入数据类型
		/// </summary>
		public IMAppType AppType = IMAppType.None;
	}

	/// <summary>
	/// Paging state for loading conversations: LastCreateTime and LastCreateID mark where the
	/// previous page ended, and CurrentMaxRecordCount caps each page at 30 records unless changed.
	/// </summary>
	[ComVisible(true)]
	public class IMLoadPara : IMExportPara 
	{
		#region 通用参数

		/// <summary>
		/// 当前加载朋友
		/// </summary>
		public SocialFriendInfoBase CurrentFriend = null;

		/// <summary>
		/// 当前联系人的创建时间
		/// </summary>
		public DateTime CurrentCreateTime = DateTime.MinValue;

		/// <summary>
		/// 当前联系人的创建ID
		/// </summary>
		public string CurrentCreateID = string.Empty;

		/// <summary>
		/// 当前SearchText
		/// </summary>
		public string CurrentSearchText = string.Empty;
		
		/// <summary>
		/// 上次加载时间
		/// </summary>
		public DateTime LastCreateTime = DateTime.MinValue;

		/// <summary>
		/// 上次加载消息ID
		/// </summary>
		public string LastCreateID = string.Empty;

		/// <summary>
		/// 当前删除数量
		/// </summary>
		public int CurrentDeleteChatCount = 0;

		/// <summary>
		/// 当前搜索类型
		/// </summary>
		public FindDataType CurrentFindType = FindDataType.Normal;

		/// <summary>
		/// 当前搜索类型
		/// </summary>
		public SearchDataType CurrentSearchType = SearchDataType.All;

		/// <summary>
		/// 当前加载朋友类型
		/// </summary>
		public ShowFriendType CurrentFriendType = ShowFriendType.ShowAll;

		/// <summary>
		/// 当前搜索或者加载的记录最大数量
		/// </summary>
		public int CurrentMaxRecordCount = 30;

		/// <summary>
		/// 当前要获取的json
		/// </summary>
		public string CurrentMsgJson = string.Empty;

		/// <summary>
		/// 当前操作
		/// </summary>
		public WebOperation CurrentOpration = WebOperation.Normal;

		#endregion
	}

	/// <summary>
	/// 联系人列表->协议
	/// </summary>
	[ProtoContract]
	[ComVisible(true)]
	public class SessionDataModel
	{
		/// <summary>
		/// 联系人列表
		/// </summary>
		[ProtoMember(2)]
		public SessionDataInfoModel SDIM;
	}

	/// <summary>
	/// Field numbers in the ProtoMember attributes are the wire identity, so changing or reusing
	/// one breaks reading data already serialized with this contract; numbers may have gaps but
	/// must stay unique within the class.
	/// </summary>
	[ProtoContract]
	[ComVisible(true)]
	public class SessionDataInfoModel
	{
		/// <summary>
		/// 内部ID(指针)
		/// </summary>
		[ProtoMember(2)]
		public int intId;

		/// <summary>
		/// 未读消息
		/// </summary>
		[ProtoMember(5)]
		public int intDsc;

		/// <summary>
		/// 最后聊天时间(时间戳)
		/// </summary>
		[ProtoMember(7)]
		public Int64 longDate;

		/// <summary>
		/// 微信ID
		/// </summary>
		[ProtoMember(8)]
		public string strWXID;

		/// <summary>
		/// 微信号
		/// </summary>
		[ProtoMember(9)]
		public string strWXAccount;

		/// <summary>
		/// 昵称
		/// </summary>
		[ProtoMember(10)]
		public string strNickName;

		/// <summary>
		///  最后一条消息内容
		/// </summary>
		[ProtoMember(11)]
		public string strContent;
	}
}
