/*
 * Keeps one WebSocket connection for a live room and moves text through it both ways.
 * OpenWebSocket starts a background thread that builds the socket from the configured URL, user
 * agent, Origin and headers, then waits five seconds for it to open. Outgoing text is filtered and
 * queued under _objLockerMessageList, and a send loop drains it. Incoming text is appended by the
 * socket handler, and a message loop hands it on to AddMessage. Both loops run until
 * base.ReleaseMemory is set, and a 500 ms timer resets the link after 60 seconds without incoming
 * text.
 */
namespace quameVik.Android
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using System.Text.RegularExpressions;
  using System.Threading;
  using System.Timers;
  using FlashAppUnionSDK;
  using Newtonsoft.Json;
  using WebSocket4Net;

  public class LivingClient : RTCClient
  {
    /// <summary>
    /// This is the base for ConvertToPCTime. It is parsed as a local time with an 8:00 hour, so
    /// results sit eight hours after the plain Unix origin.
    /// </summary>
    private static readonly DateTime Base = DateTime.Parse("1970.01.01 08:00:00");

    /// <summary>
    /// When true, the close in progress is one whose Closed callback should be suppressed.
    /// CloseWebSocket sets it, and so does _threadFuncOpen before it closes a socket it is
    /// replacing.
    /// </summary>
    private bool _doNotCallbackClose = false;

    /// <summary>
    /// Holds the time of the last Opened event or incoming text. The watchdog timer compares it
    /// with the clock.
    /// </summary>
    private DateTime _lastWebsocketReceiveDatetime = DateTime.Now;

    private string _shareUrl = string.Empty;

    private string _tokenId = string.Empty;

    private string _livingID = string.Empty;

    private string _roomID = string.Empty;

    private string _roomPwd = string.Empty;

    private long _maxLiveTime = 36;

    private long _maxViewer = 666;

    private DateTime _startLiveTime = DateTime.Now;

    private DateTime _sigSystemTime = DateTime.UtcNow;

    private string _key = string.Empty;

    private string _wssUrl = string.Empty;

    private string _subProtocol = string.Empty;

    private string _userAgent = string.Empty;

    private string _origin = string.Empty;

    private List<KeyValuePair<string, string>> _listCookies = new List<KeyValuePair<string, string>>();

    private List<KeyValuePair<string, string>> _listCustomHeaderItems = new List<KeyValuePair<string, string>>();

    private WebSocket _webSocket;

    public event EventHandler<LivingEventArgs> LivingErrorCallback;

    /// <summary>
    /// Guards both message lists, which the socket handlers, the timer and the worker loops all
    /// touch.
    /// </summary>
    private Object _objLockerMessageList = new Object();

    private Queue<string> _queueSendMessages = new Queue<string>();

    private List<string> _listReceiveMessages = new List<string>();

    private Thread _threadSocketOpen;

    private Thread _threadSocketSend;

    /// <summary>
    /// Fires every 500 ms. Both constructors start it.
    /// </summary>
    private System.Timers.Timer _timerCheckWebScoketState = new System.Timers.Timer(500);

    public static DateTime ConvertToPCTime(long totalSeconds)
    {
      // For example, 3600 gives one hour after Base.
      return Base.AddSeconds(totalSeconds);
    }

    public string ShareUrl
    {
      get { return _shareUrl; }
      set { _shareUrl = value; }
    }

    public string TokenId
    {
      get { return _tokenId; }
      set { _tokenId = value; }
    }

    public string LivingID
    {
      get { return _livingID; }
      private set { _livingID = value; }
    }

    public string RoomID
    {
      get { return _roomID; }
      private set { _roomID = value; }
    }

    public string RoomPwd
    {
      get { return _roomPwd; }
      private set { _roomPwd = value; }
    }

    public long MaxLiveTime
    {
      get { return _maxLiveTime; }
      private set { _maxLiveTime = value; }
    }

    public long MaxViewer
    {
      get { return _maxViewer; }
      private set { _maxViewer = value; }
    }

    public DateTime StartLiveTime
    {
      get { return _startLiveTime; }
      private set { _startLiveTime = value; }
    }

    public DateTime SigSystemTime
    {
      get { return _sigSystemTime; }
      private set { _sigSystemTime = value; }
    }

    public string Key
    {
      get { return _key; }
      set { _key = value; }
    }

    public string WssUrl
    {
      get { return _wssUrl; }
      set { _wssUrl = value; }
    }

    public string SubProtocol
    {
      get { return _subProtocol; }
      set { _subProtocol = value; }
    }

    public string UserAgent
    {
      get { return _userAgent; }
      set { _userAgent = value; }
    }

    public string Origin
    {
      get { return _origin; }
      set { _origin = value; }
    }

    public List<KeyValuePair<string, string>> ListCookies
    {
      get { return _listCookies; }
      set { _listCookies = value; }
    }

    public List<KeyValuePair<string, string>> ListCustomHeaderItems
    {
      get { return _listCustomHeaderItems; }
      set { _listCustomHeaderItems = value; }
    }

    public WebSocket WebSocket
    {
      get { return _webSocket; }
    }

    public LivingClient()
      : base()
    {
      _timerCheckWebScoketState.Elapsed += _timerCheckWebScoketState_Elapsed;
      _timerCheckWebScoketState.Start();
    }

    public LivingClient(string livingID)
      : base()
    {
      LivingID = livingID;
      _timerCheckWebScoketState.Elapsed += _timerCheckWebScoketState_Elapsed;
      _timerCheckWebScoketState.Start();
    }

    private void _timerCheckWebScoketState_Elapsed(object sender, ElapsedEventArgs e)
    {
      if (IsWebSocketOpen())
      {
        // For example, if the last text arrived 61 seconds ago and the socket still reports Open,
        // the socket is reset.
        if (60 < DateTime.Now.Subtract(_lastWebsocketReceiveDatetime).TotalSeconds)
        {
          try
          {
            // Keeps a reference so the same socket object can be put back after closing and the
            // "2|" message can be queued for it. The send loop only sends while that socket
            // reports Open.
            WebSocket ws = WebSocket;
            CloseWebSocket();
            AddMessage(new
            {
              cmd = "on_water_down",
              reason = string.Empty,
            });
            _webSocket = ws;
            SendMessage("2|");
          }
          catch
          {
          }
        }
      }
    }

    private void _threadFuncSend()
    {
      // Count is checked outside the lock, but each Dequeue happens inside it. There is a 50 ms
      // pause between sends and a 500 ms pause between empty checks.
      while (!base.ReleaseMemory)
      {
        while (IsWebSocketOpen() && (0 < _queueSendMessages.Count))
        {
          string msg = string.Empty;
          lock (_objLockerMessageList)
            msg = _queueSendMessages.Dequeue();

          _webSocket.Send(msg);
          LogHelper.WriteLine(LogHelper.LiveRoomLogObject, true, "发送文本消息" + msg);
          System.Threading.Thread.Sleep(50);
        }
        System.Threading.Thread.Sleep(500);
      }
    }

    private void _threadFuncOpen()
    {
      // Without a URL, no socket is built and _webSocket keeps its previous value.
      if (string.IsNullOrWhiteSpace(WssUrl))
      {
        AppEventLog("要连接的wssurl为空");
        return;
      }

      _doNotCallbackClose = false;
      // An already open socket is closed with its Closed callback marked as suppressed before a
      // new one replaces it.
      if ((_webSocket is WebSocket) && OpenState.Open == _webSocket.State)
      {
        // if websocket is already provided, close it.
        _doNotCallbackClose = true;
        _webSocket.Close();
      }

      _webSocket = new WebSocket(WssUrl, string.Empty, null, null, UserAgent, Origin, WebSocketVersion.Rfc6455);

      bool hasOrigin = false;
      // Every custom header is copied. hasOrigin stops a second Origin header being added below
      // when the list already has one.
      foreach (KeyValuePair<string, string> item in ListCustomHeaderItems)
      {
        if ("Origin" == item.Key)
          hasOrigin = true;

        _webSocket.CustomHeaderItems.Add(item);
      }

      if (!hasOrigin && !string.IsNullOrWhiteSpace(Origin))
        _webSocket.CustomHeaderItems.Add(new KeyValuePair<string, string>("Origin", Origin));

      _webSocket.MessageReceived += _websocket_MessageReceived;
      _webSocket.DataReceived += _websocket_DataReceived;
      _webSocket.Error += _webSocket_Error;
      _webSocket.Opened += _webSocket_Opened;
      _webSocket.Closed += _webSocket_Closed;

      // Open returns before the connection is made. The state is read later through the State
      // property and the Opened and Closed handlers.
      _webSocket.Open();
    }

    private string _filterContent(string content, bool isdebug = false)
    {
      // Each control character is replaced by a bracketed tag, so the queued text carries none of
      // them.
      content = content.Replace("\a", "[BG]");
      content = content.Replace("\b", "[0]");
      content = content.Replace("\f", "[FG]");
      content = content.Replace("\n", "[NH]");
      content = content.Replace("\r", "[HF]");
      content = content.Replace("\t", "[DY]");
      content = content.Replace("\v", "[CZ]");
      // The first pattern doubles a lone backslash that is not followed by a quote. The second
      // doubles any backslash still standing alone. For example, a\b becomes a\\b, and \" becomes
      // \\".
      content = Regex.Replace(content, @"(?<!\\)\\(?!"")", "\\\\");
      content = Regex.Replace(content, @"(?<!\\)\\(?!\\)", "\\\\");

      return content;
    }

    public void SendMessage(object objMsg)
    {
      // The object is serialized with Json.NET, then goes through the same filter and queue as the
      // string overload.
      SendMessage(JsonConvert.SerializeObject(objMsg));
    }

    public void SendMessage(string msg = "")
    {
      msg = _filterContent(msg);
      lock (_objLockerMessageList)
        _queueSendMessages.Enqueue(msg);
    }

    private void _threadFuncMessage()
    {
      List<string> listReceiveMessages = new List<string>();
      while (!base.ReleaseMemory)
      {
        // The loop works on a copy, so the lock is not held while AddMessage runs.
        lock (_objLockerMessageList)
          listReceiveMessages = new List<string>(_listReceiveMessages);

        if (0 >= listReceiveMessages.Count)
        {
          Thread.Sleep(100);
          continue;
        }

        foreach (string p in listReceiveMessages)
        {
          // Removing index 0 matches the copy's order, because the receive handler only appends to
          // the end of the list.
          lock (_objLockerMessageList)
            _listReceiveMessages.RemoveAt(0);

          AddMessage(p);
          Thread.Sleep(30);
        }
      }
    }

    public bool IsWebSocketOpen()
    {
      // A null socket counts as not open.
      if (_webSocket is WebSocket)
        return OpenState.Open == _webSocket.State;
      else
        return false;
    }

    public bool IsWebSocketOpening()
    {
      if (_webSocket is WebSocket)
        return OpenState.Connecting == _webSocket.State;
      else
        return false;
    }

    public void CloseWebSocket(bool releaseEvent = false)
    {
      if (!IsWebSocketOpen())
        return;

      // Passing releaseEvent true leaves _doNotCallbackClose false. The default false sets it to
      // true.
      _doNotCallbackClose = true == releaseEvent ? false : true;
      _webSocket.Close();
      // Clearing the thread reference lets a later OpenWebSocket call start a new open thread.
      _threadSocketOpen = null;
    }

    public bool OpenWebSocket(string wssUrl, bool forceReopen = false)
    {
      AppEventLog("OpenWebSocket(string wssUrl, bool forceReopen = false)");
      // Without forceReopen, an open socket or an existing open thread makes this return true at
      // once.
      if ((IsWebSocketOpen() || (_threadSocketOpen is Thread)) && !forceReopen)
        return true;

      CloseWebSocket();
      WssUrl = wssUrl;
      _threadSocketOpen = new Thread(_threadFuncOpen);
      _threadSocketOpen.IsBackground = true;
      _threadSocketOpen.Start();
      // This blocks for a fixed five seconds. A socket that opens later still yields false here.
      Thread.Sleep(5000);

      return IsWebSocketOpen();
    }

    private void _websocket_MessageReceived(object sender, MessageReceivedEventArgs e)
    {
      // Runs on the socket's thread, so the append is locked. The timestamp keeps the watchdog
      // from firing.
      _lastWebsocketReceiveDatetime = DateTime.Now;
      lock (_objLockerMessageList)
        _listReceiveMessages.Add(e.Message);
    }

    private void _websocket_DataReceived(object sender, DataReceivedEventArgs e)
    {
      // Each byte becomes two lower-case hex digits, so bytes 10 and 255 give "0aff".
      var datalist = new List<string>(e.Data.Select(c => ((int)c).ToString("X2").ToLower()));
      string str = string.Empty;
      foreach (string b in datalist)
        str += b;
    }

    private void _webSocket_Error(object sender, SuperSocket.ClientEngine.ErrorEventArgs e)
    {
      // CloseWebSocket does nothing unless the state is Open.
      CloseWebSocket();
    }

    private void _webSocket_Opened(object sender, EventArgs e)
    {
      _lastWebsocketReceiveDatetime = DateTime.Now;
    }

    private void _webSocket_Closed(object sender, EventArgs e)
    {
      // Clearing the thread reference lets OpenWebSocket reopen after the server or the network
      // closes the link.
      _threadSocketOpen = null;
    }

    private string _getUserAgent()
    {
      // Returns a new GUID as 32 hex digits without dashes.
      return Guid.NewGuid().ToString("N");
    }

    public void Stop(bool callbackWhenStop = true)
    {
      _threadSocketOpen = null;
      _threadSocketSend = null;
      // callbackWhenStop is negated here and negated again inside CloseWebSocket, so
      // _doNotCallbackClose ends equal to callbackWhenStop.
      CloseWebSocket(!callbackWhenStop);
    }

    public void Start(string livingID = "", bool forceRestart = false)
    {
      _startThread(RTCMode.START, livingID, forceRestart, string.Empty);
    }

    public void Join(string roomID, bool forceRestart = false)
    {
      _startThread(RTCMode.JOIN, roomID, forceRestart, string.Empty);
    }

    private void _startThread(RTCMode mode, string id, bool forceRestart, string key)
    {
      LogHelper.WriteLine(LogHelper.LiveRoomLogObject, true, "请求参数tokenid");
      // Routes two messages through the base class. The second carries the id after "4|", so id
      // "abc" gives "4|abc".
      _recvMsgRoute("3|0", 0);
      _recvMsgRoute("4|" + id, 0);
      Stop(true);
    }

    private void _appEventCallback(object sender, LivingEventArgs e)
    {
      // The event is raised only when it has subscribers, with this client as sender.
      if (LivingErrorCallback is EventHandler<LivingEventArgs>)
        LivingErrorCallback(this, e);
    }

    private void _threadFuncCheckState(object destMode)
    {
      LivingStep uiStep = LivingStep.OPEN_WEBSOCKET;
      // Polls until _webSocket is null. It logs the state every two seconds, or every 2.5 seconds
      // while the socket is open.
      while (_webSocket is WebSocket)
      {
        switch (_webSocket.State)
        {
          case OpenState.Connecting:
            uiStep = LivingStep.OPEN_WEBSOCKET;
            break;

          case OpenState.Open:
            uiStep = LivingStep.WEBSOCKET_OPENED;

            Thread.Sleep(500);
            break;

          default:
            break;
        }

        LogHelper.WriteLine(LogHelper.LiveRoomLogObject, true, "OpenState:" + _webSocket.State + "_send");
        Thread.Sleep(2000);
      }
    }
  }
}
