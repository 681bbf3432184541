using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

namespace quameVik.Android
{
    /// <summary>
    /// Carries a connection step, MQTT method, error details and a decoded frame with its rotation
    /// and frame rate in a single event type.
    /// </summary>
    public class RTCEventArgs : EventArgs
    {
        private RTCStep _RTCStep;
        private MqttMethodType _mqttMethodType;
        private RTCErrorType _errType;
        private string _strErrMsg;
        private int _rotate;
        private Image _image;
        private long _fps;
        private bool _isRemote;
        public RTCStep Step { get => _RTCStep; set => _RTCStep = value; }
        public MqttMethodType MethodType { get => _mqttMethodType; set => _mqttMethodType = value; }
        public RTCErrorType ErrType { get => _errType; set => _errType = value; }
        public string ErrMsg { get => _strErrMsg; set => _strErrMsg = value; }
        public int ImageRotate { get => _rotate; set => _rotate = value; }
        public Image Image { get => _image; set => _image = value; }
        public long Fps { get => _fps; set => _fps = value; }
        public bool IsRemote { get => _isRemote; set => _isRemote = value; }
    }

    public class RTCDataArgs : EventArgs
    {
        public byte[] Data;
    }

    /// <summary>
    /// Field names match the keys of the inbound-rtp stats entry shown below. Under the WebRTC
    /// statistics standard, jitter and the total delay and decode times are in seconds.
    /// </summary>
    public class RTCInboundRtpVideo
    {

        //"id": "RTCInboundRTPVideoStream_1871343319",
        //        "timestamp": 1639209103184,
        //        "type": "inbound-rtp",
        //        "ssrc": 1871343319,
        //        "kind": "video",
        //        "transportId": "RTCTransport_0_1",
        //        "mediaType": "video",
        //        "jitter": 0.036,
        //        "packetsLost": 0,
        //        "trackId": "RTCMediaStreamTrack_receiver_2",
        //        "packetsReceived": 156,
        //        "bytesReceived": 123681,
        //        "headerBytesReceived": 3084,
        //        "lastPacketReceivedTimestamp": 1639209003211,
        //        "jitterBufferDelay": 0,
        //        "jitterBufferEmittedCount": 36,
        //        "framesReceived": 9,
        //        "frameWidth": 645,
        //        "frameHeight": 359,
        //        "framesDecoded": 7,
        //        "keyFramesDecoded": 4,
        //        "framesDropped": 0,
        //        "totalDecodeTime": 0.032,
        //        "totalInterFrameDelay": 0.126,
        //        "totalSquaredInterFrameDelay": 0.004254,
        //        "decoderImplementation": "H264"
        public string type;
        public string id, kind;
        public long timestamp, ssrc, firCount, pliCount, nackCount, qpSum;
        public string trackId, transportId, mediaType;
        public double jitter;
        public long packetsLost, packetsReceived, bytesReceived, headerBytesReceived, lastPacketReceivedTimestamp;
        public double jitterBufferDelay;
        public long jitterBufferEmittedCount, framesReceived, frameWidth, frameHeight, framesDecoded, keyFramesDecoded, framesDropped;
        public double totalDecodeTime, totalInterFrameDelay, totalSquaredInterFrameDelay;
        public string decoderImplementation;
    };

    /// <summary>
    /// Field names match the keys of the transport stats entry shown below.
    /// </summary>
    public class RTCTransport
    {

        //"id": "RTCTransport_0_1",
        //        "timestamp": 1639209103184,
        //        "type": "transport",
        //        "bytesSent": 13026,
        //        "packetsSent": 129,
        //        "bytesReceived": 136536,
        //        "packetsReceived": 191,
        //        "dtlsState": "connected",
        //        "selectedCandidatePairId": "RTCIceCandidatePair_GI7USoQh_yUcXGo6d",
        //        "localCertificateId": "RTCCertificate_70:C6:9C:55:E2:8C:8C:13:83:5D:6F:74:F6:C4:64:4E:CA:5C:94:65:FE:26:5C:0A:82:E7:64:82:A3:32:E3:F7",
        //        "selectedCandidatePairChanges": 1
        public string type;
        public string id;
        public long timestamp, bytesSent, packetsSent, bytesReceived, packetsReceived,selectedCandidatePairChanges;
        public string dtlsState, selectedCandidatePairId, localCertificateId;
    };

    public class RTCCandidatePair
    {
        //"id": "RTCIceCandidatePair_GI7USoQh_4YggR9z6",
        //"timestamp": 1639377747837,
        //"type": "candidate-pair",
        //"transportId": "RTCTransport_0_1",
        //"localCandidateId": "RTCIceCandidate_GI7USoQh",
        //"remoteCandidateId": "RTCIceCandidate_4YggR9z6",
        //"state": "frozen",
        //"priority": "9114860894417940480",
        //"nominated": false,
        //"writable": false,
        //"packetsSent": 0,
        //"packetsReceived": 0,
        //"bytesSent": 0,
        //"bytesReceived": 0,
        //"totalRoundTripTime": 0,
        //"requestsReceived": 0,
        //"requestsSent": 0,
        //"responsesReceived": 0,
        //"responsesSent": 0,
        //"consentRequestsSent": 0,
        //"packetsDiscardedOnSend": 0,
        //"bytesDiscardedOnSend": 0
        public string type;
        public string id;
        public long timestamp;
        public string transportId;
        public string localCandidateId;
        public string remoteCandidateId;
        public string state;
        /// <summary>
        /// The report sends priority as a quoted number. The sample value 9114860894417940480 still
        /// fits in a long, whose maximum is 9223372036854775807.
        /// </summary>
        public long priority;
        public bool nominated;
        public bool writable;
        public long packetsSent;
        public long packetsReceived;
        public long bytesSent;
        public long bytesReceived;
        public double totalRoundTripTime;
        public long requestsReceived;
        public long requestsSent;
        public long responsesReceived;
        public long responsesSent;
        public long consentRequestsSent;
        public long packetsDiscardedOnSend;
        public long bytesDiscardedOnSend;

    };

    /// <summary>
    /// Field names match the keys of the candidate stats entry shown below. isRemote tells the
    /// local and remote candidates of a pair apart.
    /// </summary>
    public class RTCCandidate
    {
        //"id": "RTCIceCandidate_4YggR9z6",
        //"isRemote": true,
        //"priority": 1694498815,
        //"port": 24255,
        //"timestamp": 1639377747883,
        //"type": "remote-candidate",
        //"transportId": "RTCTransport_0_1",
        //"ip": "203.0.113.167",
        //"protocol": "udp",
        //"candidateType": "srflx"
        public string type;
        public string id;
        public string address, candidateType;
        public long timestamp, port, priority;
        public string transportId, ip, protocol;
        public bool isRemote;
    };

#if LEFT_OUT // RTCStatistics: written against MqttRTCClient, which stays out of the build (README)
    #region RTCStatistics
    public class RTCStatistics
    {
        /// <summary>
        /// One lock serialises Get, Instance and Remove on the static table.
        /// </summary>
        private static object _lockObject = new object();
        private static Dictionary<string, RTCStatistics> _dicApp = new Dictionary<string, RTCStatistics>();

        private static int _nFpsDuration = 60;
        private static int _nFpsInterval = 1;

        /// <summary>
        /// These are static, so all statistics objects share one duration and one interval.
        /// </summary>
        public static int FpsDuration { get => _nFpsDuration; set => _nFpsDuration = value; }
        public static int FpsInterval { get => _nFpsInterval; set => _nFpsInterval = value; }

        /// <summary>
        /// Returns null when the key is absent. The lock guards the static table, which is shared
        /// across threads.
        /// </summary>
        public static RTCStatistics Get(string strKey)
        {
            lock (_lockObject)
            {
                return _dicApp.ContainsKey(strKey) ? _dicApp[strKey] : null;
            }
        }
        /// <summary>
        /// Every device, share code and mode map to the same constant key, so the table holds at
        /// most one statistics object and all lookups and removals hit that one entry.
        /// </summary>
        public static string GetKey(skDevice dev, string strShareCode = "", skMirrrorMode mode = skMirrrorMode.VirtualDisplay)
        {
            return "skyrocketMirror";
		}
        public static RTCStatistics Instance(skDevice dev, string strShareCode = "")
        {
            lock (_lockObject)
            {
                string strKey = GetKey(dev, strShareCode);
                if (_dicApp.ContainsKey(strKey)) return _dicApp[strKey];
                return null;
            }
        }
        public static void Remove(skDevice dev)
        {
            lock (_lockObject)
            {
                string strKey = GetKey(dev);
                if (_dicApp.ContainsKey(strKey)) _dicApp.Remove(strKey);
            }
        }
        /// <summary>
        /// Each entry except "key" puts the integer value of a report type in front of the key. A
        /// type value of 3 with key "k" gives "3_k".
        /// </summary>
        public static Dictionary<object, object> CreateKey(string strKey)
        {
            Dictionary<object, object> dicKey = new Dictionary<object, object>()
            {
                { "key", strKey},
                { "string", ((int)RTCHandle.ReportCollection.String).ToString() + "_" + strKey},
                { "int", ((int)RTCHandle.ReportCollection.Int).ToString() + "_" + strKey},
                { "long", ((int)RTCHandle.ReportCollection.Long).ToString() + "_" + strKey},
                { "dword", ((int)RTCHandle.ReportCollection.DWord).ToString() + "_" + strKey},
                { "dstype", ((int)RTCHandle.ReportCollection.DSType).ToString() + "_" + strKey},
                { "dibits", ((int)RTCHandle.ReportCollection.DIBits).ToString() + "_" + strKey},
                { "step", ((int)RTCHandle.ReportCollection.Step).ToString() + "_" + strKey},
            };

            return dicKey;
        }

        public static List<object> GetConfig(params string[] arrConfigKey)
        {
            return null;
        }

        public static bool GetConfigForWebRtcPfs(object state = null)
        {
            return true;
        }

        /// <summary>
        /// A new RTCTimestamps object replaces the old one. Code holding the old reference keeps
        /// seeing the old values.
        /// </summary>
        public void Reset()
        {
            _Timestamps = new RTCTimestamps();
        }

        private RTCTimestamps _Timestamps = new RTCTimestamps();
        public RTCTimestamps Timestamps { get => _Timestamps; set => _Timestamps = value; }


        /// <summary>
        /// 协议标记
        /// </summary>
        private string _strKey = "";
        public string StreamingKey { get => _strKey; set => _strKey = value; }

        /// <summary>
        /// 截屏类型
        /// </summary>
        private RTCProduct _product = RTCProduct.Unknown;
        public RTCProduct Product { get => _product; set => _product = value; }

        /// <summary>
        /// 功能类型，是手机镜像还是投屏
        /// </summary>
        private MqttFeatureType _featureType = MqttFeatureType.Unknown;
        public MqttFeatureType FeatureType { get => _featureType; set => _featureType = value; }

        /// <summary>
        /// 持续时长
        /// </summary>
        private int _nDuration = 0;
        public int Duration { get => _nDuration; set => _nDuration = value; }

        /// <summary>
        /// 上报间隔
        /// </summary>
        private int _nInterval = 0;
        public int Interval { get => _nInterval; set => _nInterval = value; }

        /// <summary>
        /// Always true, whatever the connection.
        /// </summary>
        public bool IsRemote { get => true; }
        public string LocalCandidateType { get; set; } = "";
        public string RemoteCandidateType { get; set; } = "";

        /// <summary>
        /// 账号 + 机器序列号  + 模式
        /// </summary>
        private string _key
        {
            get
            {
                return StreamingKey;
            }
            set
            {
                StreamingKey = value;
            }
        }

        /// <summary>
        /// Key and StreamingKey are the same storage, so setting one changes the other.
        /// </summary>
        public string Key { get => _key; set => _key = value; }
        public skDevice Device { get => _dev; set => _dev = value; }
        public MqttRTCClient Client { get => _client; set => _client = value; }

        private skDevice _dev;
        private MqttRTCClient _client;
        private System.Timers.Timer _timer;
        private int _nTotal;
        private Dictionary<int, int> _fps;
        /// <summary>
        /// This overload ignores its argument, so Device stays null and Product stays Unknown.
        /// </summary>
        public RTCStatistics(skDevice dev)
        {
        }
        public RTCStatistics(RTCProduct product, skDevice dev)
        {
            _product = product;
            _dev = dev;
        }

        public bool IsStoped { get; set; }

        private void InitTimer()
        {

        }

        private void OnTimedEvent(object source, System.Timers.ElapsedEventArgs e)
        {
        }


        /// <summary>
        /// Setting the timer to null makes a second call return early. IsStoped is set only when a
        /// timer existed. A tick that is already running can still finish after Dispose.
        /// </summary>
        public void StopTimer()
        {
            if (_timer == null) return;

            _timer.Enabled = false;
            _timer.Dispose();
            _timer = null;
            IsStoped = true;
        }

        public void StartTimer(MqttRTCClient client)
        {
            // The event handler is attached before the RTC switch is checked, so connection
            // checkpoints are still recorded when no timer is started.
            _client = client;
            _client.WebrtcEvent += OnRtcEvent;

            // Any earlier timer is disposed first so that only one timer raises OnTimedEvent for
            // this object.
            StopTimer();
            IsStoped = false;
            // With RTC off, the method returns before Timestamps.Start is set, so Start keeps its
            // default value.
            if (ExtConfig.RTC == false) return;

#pragma warning disable
            //使用System.Timers.Timer声名一个timer 实例并设置好对应参数
            _timer = new System.Timers.Timer(_nInterval * 1000);
            //委托成方法，每过指定的时间执行此方法
            _timer.Elapsed += new System.Timers.ElapsedEventHandler(OnTimedEvent);


            Timestamps.Start = DateTime.Now;


            //设置timer是重复执行还是执行一次
            _timer.AutoReset = true; ;

            //启用定时器
            _timer.Enabled = true;


            // This work item runs in parallel with the timer and gets this same statistics object.
            ThreadPool.QueueUserWorkItem(Apm.ApmTimerRTC, this);
        }

        private void OnRtcEvent(object sender, RTCEventArgs e)
        {
            // Once the timer has been stopped, later steps leave the checkpoints unchanged.
            if (IsStoped) return;

            // Each step writes only its own checkpoint. A repeated step overwrites the earlier
            // time with the latest one.
            if (e.Step == RTCStep.START_WEBRTC)
            {
                Timestamps.StartWebRTC = DateTime.Now;
                return;
            }
            if(e.Step == RTCStep.TURN_SERVER2)
            {
                Timestamps.TurnServer2 = DateTime.Now;
                return;
            }
            if (e.Step == RTCStep.ICE_CONNECTED)
            {
                Timestamps.IceConnected = DateTime.Now;
                return;
            }
            if (e.Step == RTCStep.SUCCESS)
            {
                Timestamps.WebrtcStart = DateTime.Now;
                return;
            }
            if (e.Step == RTCStep.REVER_FIRST_IMAGE)
            {
                Timestamps.FirstImage = DateTime.Now;
            }
        }

        /// <summary>
        /// This only queues the report and returns at once. It does nothing when reporting is
        /// switched off.
        /// </summary>
        public void ReportFpsCollection(RTCError error)
        {
            if (ExtConfig.Report == false) return;
            ThreadPool.QueueUserWorkItem(Feedback.ReportFpsCollection, this);
        }

        private void _ReportFpsCollection(object c)
        {
        }

        private string GetIP(DateTime c)
        {
            return "";
        }
    }
    #endregion RTCStatistics
#endif

    #region RTCTimestamps
    /// <summary>
    /// Holds one checkpoint per phase of a session. A checkpoint that was never set keeps the
    /// DateTime default.
    /// </summary>
    public class RTCTimestamps
    {
        public DateTime Start, End;

        public DateTime ShareCode;//获取分享码时间点
        public DateTime FeatureStatus;//获取功能状态时间点
        public DateTime CheckLogin;//检测登录时间点
        public DateTime TurnServer2;
        public DateTime StartWebRTC;
        public DateTime MqttMatch;//收到MQTT推送时间点
        public DateTime WebrtcStart;//认证成功时间点
        public DateTime IceConnected;//IceConnected时间点
        public DateTime FirstImage;//接收到第一帧数据时间点
        /// <summary>
        /// Only the time of day is printed, so two checkpoints on either side of midnight cannot be
        /// ordered from this text. A checkpoint that was never set prints as 00:00:00.0000.
        /// </summary>
        public override string ToString()
        {

            // 300 is only a starting capacity. The builder grows if the eleven lines need more.
            StringBuilder sb = new StringBuilder(300);

            sb.AppendLine("Start=" + (Start.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("End=" + (End.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("ShareCode=" + (ShareCode.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("FeatureStatus=" + (FeatureStatus.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("CheckLogin=" + (CheckLogin.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("TurnServer2=" + (TurnServer2.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("StartWebRTC=" + (StartWebRTC.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("MqttMatch=" + (MqttMatch.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("WebrtcStart=" + (WebrtcStart.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("IceConnected=" + (IceConnected.ToString("HH:mm:ss.ffff")));
            sb.AppendLine("FirstImage=" + (FirstImage.ToString("HH:mm:ss.ffff")));

            return sb.ToString();
        }
    }
    #endregion RTCTimestamps

    #region RTCFpsCollection
    public class RTCError : EventArgs
    {
        public RTCStatus Status;
        public string ErrCode;
    }
    public class RTCFpsCollection
    {
        public int duration;
        public int interval;
        public int range_step;
    }

    public class RTCTurn
    {
        /// <summary>
        /// A new empty turn (no user, password or urls).
        /// </summary>
        public static RTCTurn Default
        {
            get { return new RTCTurn(); }
        }

        public string UserName;
        public string Password;

        public List<string> ListUrls;
    }
    #endregion RTCFpsCollection
}
