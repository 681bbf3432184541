/*
 * Static helpers for the push service. They derive a device push key and its MD5 token, ask a
 * load-balancer endpoint for a push URL, and build and send relay packets through PushService.
 * GetUrlFromLB caches a wss or host URL. GetPushUrl and GetPushHostUrl return that cached URL, or
 * CC.PushServerUrl plus "/" while nothing is cached. Packet ids come from CreatePid, which mixes
 * the current second with a bit toggled under mLockerMsgId.
 */
namespace quameVik.Android
{
  using System;
  using System.Collections.Generic;
  using System.IO;
  using System.Text;
  using FlashAppUnionSDK;

  using Newtonsoft.Json;

  using skuapptool;

  public partial class ServerPush
  {
    /// <summary>
    /// Alternates between 0 and 1 on each CreatePid call, and is read and flipped under
    /// mLockerMsgId.
    /// </summary>
    protected static int mCurrentMsgId = 0;

    protected static object mLockerMsgId = new object();

    private static skDeviceType _fromDeviceType = skDeviceType.Windows;

    private static string _pushUrlWss = string.Empty;

    private static string _pushUrlHost = string.Empty;

    public static skDeviceType FromDeviceType
    {
      get { return _fromDeviceType; }
      set { _fromDeviceType = value; }
    }

    public static string UrlPushWss
    {
      get { return _pushUrlWss; }
      set { _pushUrlWss = value; }
    }

    public static string UrlPushHost
    {
      get { return _pushUrlHost; }
      set { _pushUrlHost = value; }
    }

    public static string GetPushKey(skDeviceType type, string deviceID)
    {
      // For example, a Windows device with ID "42" gives "AA#42". Every other type gives "BB#42".
      return ((type == skDeviceType.Windows) ? "AA" : "BB") + "#" + deviceID;
    }

    public static string Salt
    {
      get
      {
        try
        {
          var buf = VSPublic.GetBuildinBytes(456);
          var text = Encoding.ASCII.GetString(buf);
          // The built-in text is used, minus its first character, only when VSPublic accepts it.
          // Any exception falls through to the resource value.
          if (VSPublic.IsValidSalt(text))
            return text.Substring(1);
        }
        catch
        {
        }

        // Fallback: the resource string decrypted with CC.SecurityKey.
        return (new XOREncryption(quameVik.CC.SecurityKey)).DecryptString(Properties.Resources.salt);
      }
    }


    public static string GetPushToken(string pushKey)
    {
      // The MD5 hex digest covers the escaped key, the raw key and the salt. For "AA#42", that is
      // "AA%2342" + "AA#42" + salt.
      return CommonSecurity.md5(Uri.EscapeDataString(pushKey) + pushKey + Salt, "hex");
    }

    public static bool GetUrlFromLB(skDeviceType type, string userDeviceID)
    {
      string pushkey = GetPushKey(type, userDeviceID);
      PushServerUrl url = new PushServerUrl(Manager.UserConfig.PushServerHost, Manager.UserConfig.HttpPort, pushkey, GetPushToken(pushkey));
      url.get();
      // Both a request exception and a token error return false and leave the cached URLs
      // unchanged.
      if (url.IsLBException)
      {
        LogHelper.WriteLine(LogHelper.PushLogObject, true, "LB.Exception:" + url.LBException);
        return false;
      }

      if (url.isTokenError())
      {
        LogHelper.WriteLine(LogHelper.PushLogObject, true, "LB.isTokenError(),LBTokenError:" + url.LBTokenError);
        return false;
      }

      // A wss address takes precedence over a host address. Each call caches at most one of the
      // two.
      if (url.isReceivePS())
      {
        _pushUrlWss = url.ReceivePS;
        LogHelper.WriteLine(LogHelper.PushLogObject, true, "LB.获取成功 PS：", _pushUrlWss);
        return true;
      }
      else if (url.isReceiveHost())
      {
        _pushUrlHost = url.ReceiveHost;
        LogHelper.WriteLine(LogHelper.PushLogObject, true, "LB.获取成功 Host：", _pushUrlHost);
        return true;
      }

      return false;
    }

    public static string GetPushUrl(skDeviceType type, string userDeviceID)
    {
      // The device arguments do not affect the result. Only the cache decides.
      return string.IsNullOrWhiteSpace(_pushUrlWss) ? GetPushUrlOld() : _pushUrlWss;
    }

    public static string GetPushHostUrl(skDeviceType type, string userDeviceID)
    {
      return string.IsNullOrWhiteSpace(_pushUrlHost) ? GetPushUrlOld() : _pushUrlHost;
    }

    private static string GetPushUrlOld()
    {
      return CC.PushServerUrl + "/";
    }

    private static string SendPacket(string msg, skDevice dev = null, string type = "type", int pid = 0, string err = "")
    {
      byte[] buf;
      var ret = string.Empty;
      // MakePacket returns the header text and fills buf, which decides further down what is
      // actually sent.
      var header = VSPublic.MakePacket(msg, out buf, 0, false, type, err);
      if (dev is skDevice)
      {
        // When no pid is given, a fresh one comes from CreatePid. Without a device, pid stays as
        // passed, 0 by default.
        pid = ((pid == 0) ? int.Parse(CreatePid()) : pid);
        var newHeader = header.Replace("<Pid />", "<Pid>" + pid + "</Pid>");
        newHeader = newHeader.Replace("<ToDeviceID />", "<ToDeviceID>" + dev.ID + "</ToDeviceID>");
        newHeader = newHeader.Replace("<Password />", "<Password>" + skTools.Md5Encrypt(dev.PassWord) + "</Password>");
        newHeader = newHeader.Replace("<AtTime />", "<AtTime>" + VSPublic.GetCurrentTimestampSeconds() + "</AtTime>");

        header = newHeader;
        ret = header;
      }

      // A non-empty buf replaces the header being sent. The device-filled header is still what
      // gets returned.
      if (0 < buf.Length)
        header = Encoding.UTF8.GetString(buf);

      LogHelper.WriteLine(LogHelper.PushLogObject, true, "---->Push-relay", header);
      PushService.Instance().OpenService();
      // The pid becomes the path of a local URL given to the push service.
      PushService.Instance().SendStringWithoutEcho("http://127.0.0.1:0/" + pid.ToString(), header);

      return ret;
    }

    protected static bool CheckIsWakeup(string mType)
    {
      switch (mType)
      {
        case "Picture":
        case "File":
          return true;

        default:
          return false;
      }
    }

    protected static bool CheckNeedEncrypt(string pType)
    {
      switch (pType)
      {
        case VSPublic.T_RELAY:
        case VSPublic.T_LOGIN_SUB:
        case VSPublic.T_LOGIN_PASS:
          return true;

        default:
          return false;
      }
    }

    public static long DateTimeToTimestampSeconds(DateTime dtDate)
    {
      var endTime = DateTime.Parse("1970-1-1");
      var startTime = DateTime.Parse(dtDate.ToString());
      // Duration drops the sign, so times 90 seconds after or 90 seconds before the 1970 base both
      // give 90. The string round-trip drops fractions of a second.
      var timeSpan = startTime.Subtract(endTime).Duration();
      return (long)timeSpan.TotalSeconds;
    }

    public static string CreatePid()
    {
      var dtNow = DateTime.Now;
      var iAdd = 0;
      lock (mLockerMsgId)
      {
        iAdd = mCurrentMsgId;
        mCurrentMsgId = ((0 < mCurrentMsgId) ? 0 : 1);
      }

      // For example, 1234567890 seconds gives 234567890 × 2 = 469135780, plus the toggle bit. Two
      // calls in the same second therefore differ by one.
      var iRet = (int)DateTimeToTimestampSeconds(dtNow) % 1000000000 * 2 + iAdd;
      return iRet.ToString();
    }

    public static bool SendServerInfoRequest()
    {
      var node = VSPublic.MakePacketCommon(VSPublic.T_RELAY, VSPublic.A_SERVER_INFO_REQ);
      // The sender, target and token fields are filled only while the socket is connected. The
      // request is sent either way, and the method returns true.
      if (Manager.FlashSocket.IsConnected())
      {
        var userDeviceId = Manager.FlashSocket.GetUserDeviceId();
        node.SelectSingleNode(VSPublic.TagFromDeviceId).InnerText = userDeviceId;
        var key = GetPushKey(FromDeviceType, userDeviceId);
        node.SelectSingleNode(VSPublic.TagToDeviceId).InnerText = key;
        node.SelectSingleNode(VSPublic.TagToToken).InnerText = GetPushToken(key);
      }

      var msgId = int.Parse(node.SelectSingleNode(VSPublic.TagPid).InnerText);
      var msg = VSPublic.MakeRelayBody(node, GetPushUrl(skDeviceType.Windows, "1"), false);
      PushService.Instance().SendString(msg.Item1, msg.Item2);

      return true;
    }

    public static bool SendBizFeedbackLogUpload(skDevice dev, int intFeedbackID)
    {
      return true;
    }

    public static bool SendLoginSubMsg(skDevice dev)
    {
      // Nothing is sent, and false is returned, while the socket is not connected.
      if (Manager.FlashSocket.IsConnected())
      {
        var node = VSPublic.MakePacketCommon(VSPublic.T_LOGIN_SUB, VSPublic.A_LOGIN_SUB_REQ, true);
        var msgId = int.Parse(node.SelectSingleNode(VSPublic.TagPid).InnerText);
        var userDeviceId = Manager.FlashSocket.GetUserDeviceId();
        node.SelectSingleNode(VSPublic.TagFromDeviceId).InnerText = userDeviceId;
        node.SelectSingleNode(VSPublic.TagToDeviceId).InnerText = dev.ID;
        var msg = VSPublic.MakeRelayBody(node, GetPushUrl(dev.DeviceType, dev.ID));
        PushService.Instance().SendString(msg.Item1, msg.Item2);

        return true;
      }

      return false;
    }

    public static bool SendWakeup(skDevice dev, int intExpire)
    {
      var mapValue = new Dictionary<string, string>();
      mapValue.Add(VSPublic.TagToDeviceId, dev.ID);

      Send(VSPublic.T_WAKEUP, mapValue, null, "Win32Client", intExpire);
      return true;
    }

    public static void SendPushPing(skDevice dev)
    {
      Send(MT.REQ_HEART_BEAT, null, dev);
    }

    public static bool SendText(skDevice dev, string msgContent)
    {
      var mapValue = new Dictionary<string, string>();
      mapValue.Add(VSPublic.TagToDeviceId, dev.ID);
      // The content type is written as the lower-cased name of ContentType.TEXT.
      mapValue.Add(VSPublic.TagContentType, ContentType.TEXT.ToString().ToLower());
      mapValue.Add(VSPublic.TagContent, msgContent);
      Send(VSPublic.T_RELAY, mapValue, dev);

      return true;
    }
  }
}
