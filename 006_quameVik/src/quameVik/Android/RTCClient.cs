/*
 * Defines RTCClient, a class whose instances hold the configuration, connection flags, SDP and ICE
 * text, frame counters and event subscriptions for one session with a named peer. Callers
 * subscribe to its events and read or write its properties. Most properties are thin wrappers over
 * protected fields, so derived classes can change state directly, while outside code can only use
 * the public setters. The operation methods as written return fixed values or have empty bodies,
 * so the object's observable state changes only through setters, field writes and event
 * subscription.
 */
namespace quameVik.Android
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.Text;
    using System.Threading;
    using quameVik.Device;
    using quameVik.Device.Android;
    using quameVik.IO;
    using System.Runtime.CompilerServices;
    using quameVik.Device.Android.RTC;

    public class RTCClient
    {
        #region EventHandler

        /// <summary>
        /// Backing delegate for SignalCallback. It stays null until a handler is added and becomes
        /// null again when the last one is removed, so any code that invokes it must check for null
        /// first.
        /// </summary>
        private EventHandler<RTCEventArgs> mSignalCallback;

        /// <summary>
        /// Custom accessors forward to the private field, so subscribers attach through the event
        /// while only code in this class can invoke the delegate list. Removing a handler that was
        /// never added leaves the list unchanged.
        /// </summary>
        public event EventHandler<RTCEventArgs> SignalCallback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mSignalCallback += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mSignalCallback -= value;
            }
        }

        /// <summary>
        /// Backing delegate for ErrorCallback. Like the other event fields, it is null when nothing
        /// is subscribed.
        /// </summary>
        private EventHandler<RTCEventArgs> mErrorCallback;

        public event EventHandler<RTCEventArgs> ErrorCallback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mErrorCallback += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mErrorCallback -= value;
            }
        }

        private EventHandler<RTCEventArgs> mStateChanged;

        public event EventHandler<RTCEventArgs> StateChanged
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mStateChanged += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mStateChanged -= value;
            }
        }

        /// <summary>
        /// Backing delegate for VideoCallback. It is kept separate from mVideoCallbackFormNow, so a
        /// handler added to one event is not called through the other.
        /// </summary>
        private EventHandler<RTCEventArgs> mVideoCallback;

        public event EventHandler<RTCEventArgs> VideoCallback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mVideoCallback += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mVideoCallback -= value;
            }
        }

        /// <summary>
        /// Uses RTCDataArgs rather than RTCEventArgs, so DataCallback handlers take a different
        /// argument type from the signal, error, state and video events.
        /// </summary>
        private EventHandler<RTCDataArgs> mDataCallback;

        public event EventHandler<RTCDataArgs> DataCallback
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mDataCallback += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mDataCallback -= value;
            }
        }

        /// <summary>
        /// Log subscribers receive LogEventArgs and are kept apart from the session events above.
        /// </summary>
        private EventHandler<LogEventArgs> mPrintLog;

        public event EventHandler<LogEventArgs> PrintLog
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mPrintLog += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mPrintLog -= value;
            }
        }


        #region VideoCallbackFromNow

        private EventHandler<RTCEventArgs> mVideoCallbackFormNow;

        public event EventHandler<RTCEventArgs> VideoCallbackFormNow
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
                mVideoCallbackFormNow += value;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
                mVideoCallbackFormNow -= value;
            }
        }

        #endregion VideoCallbackFromNow

        /// <summary>
        /// Public field, not a property, so callers read and write it directly with no accessor
        /// logic in between.
        /// </summary>
        public string DeviceKey;

        #region ImageCache
        /// <summary>
        /// Image cache keyed by an int. It starts empty for every instance because the initializer
        /// runs before either constructor body.
        /// </summary>
        private Dictionary<int, Image> mImageCache = new Dictionary<int, Image>();
        /// <summary>
        /// Exposed read-only through the Event property, which returns this same instance rather
        /// than a copy.
        /// </summary>
        private RTCEventArgs mEvent;
        private object mImageLock;

        #endregion ImageCache

        #endregion EventHandler

        #region SignalHandler
        /// <summary>
        /// Thread handle for signal handling. It stays null until some code assigns a thread to it.
        /// </summary>
        private Thread mSignalThread;
        /// <summary>
        /// Queue of pending signal strings, processed first in, first out. Each instance gets its
        /// own queue.
        /// </summary>
        private Queue<string> mSignalQueue = new Queue<string>();
        #endregion SignalHandler

        private string mPeerName;

        /// <summary>
        /// The setter is protected, so outside code can read the peer name but only this class or a
        /// derived class can change it.
        /// </summary>
        public string PeerName
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return mPeerName; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            protected set { mPeerName = value; }
        }

        #region SDP & ICE

        private RTCInboundRtpVideo mInboundRtpVideo;

        /// <summary>
        /// Starts as an empty string, not null. Because the setter is public, callers can still
        /// assign null.
        /// </summary>
        public string StreamingKey { get; set; } = "";

        private string mLocalSignal = "";

        private string mRemoteSignal = "";

        private string mSignalMessage;

        /// <summary>
        /// This auto-property has its own hidden storage and is separate from the protected
        /// mLocalSdp field further down. Writing one does not change the other. The same holds for
        /// RemoteSdp, AnswerSdp, LocalIce and RemoteIce and their m-prefixed fields.
        /// </summary>
        public string LocalSdp { get; private set; } = "";

        public string RemoteSdp { get; private set; } = "";

        /// <summary>
        /// Unlike LocalSdp and RemoteSdp, this has a public setter, so callers can replace the
        /// answer SDP text directly.
        /// </summary>
        public string AnswerSdp { get; set; } = "";

        public string LocalIce { get; private set; } = "";

        public string RemoteIce { get; set; } = "";

        /// <summary>
        /// Returns the live list instance, so callers who add or remove entries change the client's
        /// own remote ICE list.
        /// </summary>
        public List<string> RemoteIceList { get { return mRemoteIceList; } }

        public List<string> LocalIceList { get { return mLocalIceList; } }

        #endregion SDP & ICE

        /// <summary>
        /// default(DateTimeOffset), the minimum value with a zero offset, until something assigns a
        /// real start time.
        /// </summary>
        protected DateTimeOffset mConnStartTime = new DateTimeOffset();
        /// <summary>
        /// Starts in the Unknow mode. The Mode property's internal setter lets any code in the same
        /// assembly change it.
        /// </summary>
        protected RTCMode mMode = RTCMode.Unknow;
        private int mRotate = 0;
        protected RTCIceState mIceState = RTCIceState.IceNew;

        /// <summary>
        /// The getter is public but the setter is internal, so code outside the assembly cannot
        /// move the connection start time.
        /// </summary>
        public DateTimeOffset ConnStartTime { [MethodImpl(MethodImplOptions.NoInlining)]get { return mConnStartTime; } [MethodImpl(MethodImplOptions.NoInlining)]internal set { mConnStartTime = value; } }
        public RTCEventArgs Event { get { return mEvent; } }
        public RTCMode Mode { [MethodImpl(MethodImplOptions.NoInlining)]get { return mMode; } [MethodImpl(MethodImplOptions.NoInlining)]internal set { mMode = value; } }
        /// <summary>
        /// Stored as given with no range check, so any int, including negative values, is accepted.
        /// </summary>
        public int Rotate { [MethodImpl(MethodImplOptions.NoInlining)]get { return mRotate; } [MethodImpl(MethodImplOptions.NoInlining)]set { mRotate = value; } }
        public RTCIceState IceState { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIceState; } [MethodImpl(MethodImplOptions.NoInlining)]internal set { mIceState = value; } }
        /// <summary>
        /// Starts as a zero-by-zero size until a caller sets it, so code that divides by its width
        /// or height must allow for zero.
        /// </summary>
        public Size DeviceSize { [MethodImpl(MethodImplOptions.NoInlining)]get { return mDeviceSize; } [MethodImpl(MethodImplOptions.NoInlining)]set { mDeviceSize = value; } }
        
        protected Size mDeviceSize = new Size(0, 0);
        

        #region RTC Args

        protected string mLocalSdp;
        /// <summary>
        /// Flag kept next to mRemoteSdp. Nothing in this class sets it, so it starts false.
        /// </summary>
        protected bool mHaveSetRemoteSdp;
        protected string mRemoteSdp;
        protected bool mHaveSetAnswerSdp;

        protected string mAnswerSdp;
        protected string mLocalIce;
        protected string mRemoteIce;
        /// <summary>
        /// Backing lists for RemoteIceList and LocalIceList. They are created per instance and
        /// never replaced here, so references handed out earlier stay valid.
        /// </summary>
        protected List<string> mRemoteIceList = new List<string>();
        protected List<string> mLocalIceList = new List<string>();

        protected bool mPrintFps = true;
        protected int mFps = 0;
        protected int mScreenIndex = 0;
        /// <summary>
        /// Initial screen width of 720 with height 0. The ScreenWidth and ScreenHeight setters
        /// store any value without checking it.
        /// </summary>
        protected int mScreenWidth = 720;
        protected int mScreenHeight = 0;
        /// <summary>
        /// Default quality is UXGA until a caller sets Quality.
        /// </summary>
        protected RTCQuality mQuality = RTCQuality.UXGA;
        protected bool mIsOpenLocalVideo = false;
        protected bool mIsOpenLocalAudio = false;
        protected RTCAudioType mAudioType = RTCAudioType.Both;
        /// <summary>
        /// Session flags. The matching public properties have private setters, but because these
        /// fields are protected, a derived class can change them directly without going through
        /// those setters.
        /// </summary>
        protected bool mIsConnected = false;
        protected bool mIsStarted = false;
        protected bool mIsPause = false;
        protected bool mIsPauseVideo = false;
        protected bool mIsPauseAudio = false;
        protected bool mIsPauseMicrophone = false;
        protected bool mIsPauseVideoLocal = false;
        /// <summary>
        /// Public property whose backing field, mIsOpenMouse, is declared two lines below.
        /// Declaration order does not matter for this access.
        /// </summary>
        public bool IsOpenMouse { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsOpenMouse; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIsOpenMouse = value; } }
        protected bool mShowImage = false;
        private bool mIsOpenMouse = false;

        /// <summary>
        /// Unlike the DateTimeOffset fields below it, this one has no initializer, but as a struct
        /// field it still starts at default(DateTimeOffset).
        /// </summary>
        protected DateTimeOffset mLastCalcFpsTime;
        protected DateTimeOffset mStartTime = new DateTimeOffset();
        protected DateTimeOffset mReceiveTime = new DateTimeOffset();
        protected DateTimeOffset mStopTime = new DateTimeOffset();

        /// <summary>
        /// Frame statistics in sets of three: a Pass count, a running Total and a Rate kept as
        /// text. The rates start as the string "0", not as a number.
        /// </summary>
        protected long mFrameDropPass = 0L;
        protected long mFrameDropTotal = 0L;
        protected string mFrameDropRate = "0";
        protected long mFrameReceivePass = 0L;
        protected long mFrameReceiveTotal = 0L;
        protected string mFrameReceiveRate = "0";
        protected long mFrameDisplayPass = 0L;
        protected long mFrameDisplayTotal = 0L;
        protected string mFrameDisplayRate = "0";

        public bool PrintFps { [MethodImpl(MethodImplOptions.NoInlining)]get { return mPrintFps; } [MethodImpl(MethodImplOptions.NoInlining)]set { mPrintFps = value; } }
        public int Fps { [MethodImpl(MethodImplOptions.NoInlining)]get { return mFps; } [MethodImpl(MethodImplOptions.NoInlining)]set { mFps = value; } }
        public int ScreenIndex { [MethodImpl(MethodImplOptions.NoInlining)]get { return mScreenIndex; } [MethodImpl(MethodImplOptions.NoInlining)]set { mScreenIndex = value; } }
        public int ScreenWidth { [MethodImpl(MethodImplOptions.NoInlining)]get { return mScreenWidth; } [MethodImpl(MethodImplOptions.NoInlining)]set { mScreenWidth = value; } }
        public int ScreenHeight { [MethodImpl(MethodImplOptions.NoInlining)]get { return mScreenHeight; } [MethodImpl(MethodImplOptions.NoInlining)]set { mScreenHeight = value; } }
        public RTCQuality Quality { [MethodImpl(MethodImplOptions.NoInlining)]get { return mQuality; } [MethodImpl(MethodImplOptions.NoInlining)]set { mQuality = value; } }
        public bool IsOpenLocalLocalVideo { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsOpenLocalVideo; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIsOpenLocalVideo = value; } }
        public bool IsOpenLocalAudio { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsOpenLocalAudio; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIsOpenLocalAudio = value; } }
        public RTCAudioType AudioType { [MethodImpl(MethodImplOptions.NoInlining)]get { return mAudioType; } [MethodImpl(MethodImplOptions.NoInlining)]set { mAudioType = value; } }
        /// <summary>
        /// Read-only from outside. Only this class's own code can assign through the private
        /// setter.
        /// </summary>
        public bool IsConnected { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsConnected; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsConnected = value; } }
        public bool IsStarted { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsStarted; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsStarted = value; } }
        public bool IsPause { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsPause; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsPause = value; } }
        public bool IsPauseVideo { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsPauseVideo; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsPauseVideo = value; } }
        public bool IsPauseAudio { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsPauseAudio; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsPauseAudio = value; } }
        public bool IsPauseMicrophone { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsPauseMicrophone; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsPauseMicrophone = value; } }
        public bool IsPauseVideoLocal { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsPauseVideoLocal; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mIsPauseVideoLocal = value; } }
        /// <summary>
        /// ShowImage reads mShowImage. The separate mInShowingImage field declared later is not
        /// tied to this property.
        /// </summary>
        public bool ShowImage { [MethodImpl(MethodImplOptions.NoInlining)]get { return mShowImage; } [MethodImpl(MethodImplOptions.NoInlining)]private set { mShowImage = value; } }

        /// <summary>
        /// StartTime, ReceiveTime and StopTime are get-only. They change only when this class or a
        /// derived class writes the protected fields.
        /// </summary>
        public DateTimeOffset StartTime { [MethodImpl(MethodImplOptions.NoInlining)]get { return mStartTime; } }

        public DateTimeOffset ReceiveTime { [MethodImpl(MethodImplOptions.NoInlining)]get { return mReceiveTime; } }

        public DateTimeOffset StopTime { [MethodImpl(MethodImplOptions.NoInlining)]get { return mStopTime; } }

        /// <summary>
        /// Get-only views of the frame statistics. The totals are longs and the rates are strings,
        /// so callers must parse a rate before doing arithmetic on it.
        /// </summary>
        public long FrameDropTotal { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameDropTotal; } }
        public string FrameDropRate { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameDropRate; } }
        public long FrameReceiveTotal { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameReceiveTotal; } }
        public string FrameReceiveRate { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameReceiveRate; } }
        public long FrameDisplayTotal { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameDisplayTotal; } }
        public string FrameDisplayRate { [MethodImpl(MethodImplOptions.NoInlining)]get { return this.mFrameDisplayRate; } }
        #endregion RTC Args

        /// <summary>
        /// The ICE policy defaults to RelayOnly until a caller sets IcePolicy.
        /// </summary>
        protected RTCIcePolicy mIcePolicy = RTCIcePolicy.RelayOnly;
        public RTCIcePolicy IcePolicy
        { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIcePolicy; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIcePolicy = value; } }
        /// <summary>
        /// Int codec setting, initially 1. It is stored separately from mCodecType, so setting
        /// Codec does not change CodecType, and the reverse is also true.
        /// </summary>
        protected int mCodec = 1;
        protected bool mIsKeepLastConnection = false;
        protected bool mIsHardwareAcceleration = true;
        public int Codec { [MethodImpl(MethodImplOptions.NoInlining)]get { return mCodec; } [MethodImpl(MethodImplOptions.NoInlining)]set { mCodec = value; } }
        public bool IsKeepLastConnection { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsKeepLastConnection; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIsKeepLastConnection = value; } }
        public bool IsHardwareAcceleration { [MethodImpl(MethodImplOptions.NoInlining)]get { return mIsHardwareAcceleration; } [MethodImpl(MethodImplOptions.NoInlining)]set { mIsHardwareAcceleration = value; } }
        /// <summary>
        /// Defaults to VP9 until a caller sets CodecType.
        /// </summary>
        protected RTCCodecType mCodecType = RTCCodecType.VP9;
        public RTCCodecType CodecType
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return mCodecType; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { mCodecType = value; }
        }

        protected RTCTurn mTurn = RTCTurn.Default;
        public RTCTurn Turn
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return mTurn; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { mTurn = value; }
        }

        /// <summary>
        /// Candidate-type strings start empty and can be set by any caller.
        /// </summary>
        public string LocalCandidateType { [MethodImpl(MethodImplOptions.NoInlining)]get; [MethodImpl(MethodImplOptions.NoInlining)]set; } = "";
        public string RemoteCandidateType { [MethodImpl(MethodImplOptions.NoInlining)]get; [MethodImpl(MethodImplOptions.NoInlining)]set; } = "";
        /// <summary>
        /// Always returns true. No field backs it and it has no setter.
        /// </summary>
        public bool IsRemote { [MethodImpl(MethodImplOptions.NoInlining)]get { return true; } }

        protected bool mInShowingImage = false;
        /// <summary>
        /// Starts at -1. MaxQueueCount stores any value a caller gives it without checking.
        /// </summary>
        protected int mMaxQueueCount = -1;

        public int MaxQueueCount
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return mMaxQueueCount; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set { mMaxQueueCount = value; }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void ClearCache() {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public Image GetImage()
        {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public Image SetImage(Image imgInsert, int rotate = 0)
        {
            return null;
        }
        [MethodImpl(MethodImplOptions.NoInlining)]
        public Image SetImage(Image imgInsert, bool isClear, int rotate = 0)
        {
            return null;
        }

        /// <summary>
        /// Protected and virtual, so derived classes can supply their own StringBuilder. The
        /// version here returns null, so callers of the base version must handle null.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        protected virtual StringBuilder GetFps() {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void PrintFpsLog()
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void PrintRtcState()
        {

        }

        /// <summary>
        /// Virtual so that a derived client can replace the reset behaviour. This base body does
        /// nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual void ResetRTC()
        {

        }

        /// <summary>
        /// Optional width and height default to 0. The base version returns true for any arguments,
        /// and derived classes can override it.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual bool SetScreenIndex(int screenIndex, int screenWidth = 0, int screenHeight = 0) { return true; }

        /// <summary>
        /// fps, screenWidth and screenHeight default to 0, while screenIndex and quality default to
        /// -1, so each group has its own value for an argument the caller left out.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool SetOptions(int fps = 0, int screenWidth = 0, int screenHeight = 0, int screenIndex = -1, int quality = -1) { return true; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetAnswerSdp(string answerSdp)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetRemoteSdp(string remoteSdp)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void SetRemoteIce(string ice)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool PauseRTC()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool ResumeRTC()
        {
            return true;
        }


        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool PauseVideo()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool ResumeVideo()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool PauseAudio()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool ResumeAudio()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool PauseMicrophone()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool ResumeMicrophone()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool PauseVideoLocal()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool ResumeVideoLocal()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool StartRTC(RTCMode mode, bool isCreateOfferSdp = true)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void StopRTC()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool SendData(byte[] arrData)
        {
            return true;
        }

        #region RTC Getter

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void GetScreenInfo()
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public Image GetScreenshot(int screenIndex)
        {
            return null;
        }

        #endregion RTC Getter

        [MethodImpl(MethodImplOptions.NoInlining)]
        public bool CallRtcApiWithLocker(RTCInterfaceType type, params object[] aryParams)
        {
            return true;
        }

        #region OnHandle

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void OnHandleScreenInfo(string strJson)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void OnHandleScreenshot(int id, Image img)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void OnHandleDataChannel(byte[] arrData)
        {

        }

        #endregion OnHandle

        #region Signal

        [MethodImpl(MethodImplOptions.NoInlining)]
        public void StartSignalCallback(string msg)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void HandleSignal(string msg)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void SignalCallbackProc(object state)
        {

        }
        #endregion Signal

        #region Method

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnHandleError(RTCStep step, RTCErrorType errType, string errMsg)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnHandleSignalByStep(RTCStep step)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnStateChanged(RTCStep step)
        {

        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnVideoCallback(object sender, RTCEventArgs e)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnErrorCallback(object sender, RTCEventArgs e)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected void OnSignalCallback(object sender, RTCEventArgs e)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected virtual void OnHandleVideoCallback(object sender, RTCEventArgs e)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected virtual void OnHandleErrorCallback(object sender, RTCEventArgs e)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        protected virtual void OnHandleSignalCallback(object sender, RTCEventArgs e)
        {
        }

        #endregion Method

        #region Signal

        [MethodImpl(MethodImplOptions.NoInlining)]
        private string NormalizeSignal(string text, bool removeNewLines = false)
        {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void SignalThreadProc(object state)
        {

        }
        #endregion Signal

        #region Log

        /// <summary>
        /// Each instance creates its own lock object, so two clients never contend on it.
        /// </summary>
        private object mLogLock = new object();
        /// <summary>
        /// Holds RTCEventArgs items in first-in, first-out order. It starts empty for each
        /// instance.
        /// </summary>
        private Queue<RTCEventArgs> mEventQueue = new Queue<RTCEventArgs>();

        #endregion Log

        #region Parent
        /// <summary>
        /// Protected, so only derived classes can build a client without a peer name. Field
        /// initializers run before either constructor's body.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        protected RTCClient()
        {
        }

        /// <summary>
        /// The public constructor takes the peer name. Its body does not store it, so PeerName
        /// stays null unless something else sets it.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public RTCClient(string peerName)
        {

        }

        /// <summary>
        /// Virtual wait for a given step with a timeout in seconds. The base version returns true
        /// at once, and derived classes override it to change that.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual bool WaitOne(RTCStep step, double timeoutAsSecond)
        {
            return true;
        }

        /// <summary>
        /// Virtual counterpart to WaitOne. Its base body is empty.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual void Set(RTCStep step)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void PrintSignalLog()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private void OnPrintLog(object sender, LogEventArgs e)
        {
        }

        /// <summary>
        /// blnResult defaults to true. Log and both LogException overloads are virtual, so a
        /// derived class decides what gets logged.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual void Log(string msg, bool blnResult = true) {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual void LogException(Exception ex, string funcTitle) {
        }

        /// <summary>
        /// Overload of LogException for a message string instead of an Exception. A call with a
        /// string as the first argument binds here.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public virtual void LogException(string msg, string funcTitle) {
        }
        #endregion Parent

    }
}
