using System;

namespace iWechatAssistant
{
    /// <summary>
    /// One conversation of an account, as WechatHeplerDB.GetTalkList keys it by string.
    /// </summary>
    public class WechatTalk
    {
    }

    /// <summary>
    /// Reader of one chat table of the account's database.
    /// </summary>
    public class WeChatTalkDB
    {
    }

    /// <summary>
    /// Event data for WechatHeplerDB.GetTalkListHandler while the talk list loads.
    /// </summary>
    public class GetTalkListEventArgs : EventArgs
    {
    }
}
