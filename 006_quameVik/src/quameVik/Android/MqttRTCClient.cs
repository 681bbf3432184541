/*
 * Connects to an MQTT broker as one side of a screen-sharing session and exchanges JSON-RPC
 * messages over topics built from TargetID, ClientID and whether this side shares or views.
 * OpenMqttAsync creates the client from the Mqtt* properties and routes its events to the
 * RTCClient signaling hooks. It then subscribes the broadcast, register and per-client topics.
 * After that, the share side sends a RegisterKeepAlive request and the view side starts a watchdog
 * timer. Outgoing JSON goes through PublishTopicAsync, which AES-CBC encrypts it unless told not
 * to. Incoming payloads that do not look like JSON are decrypted, and a screen_index field updates
 * the current screen.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Management;
using System.Net.NetworkInformation;
using System.Security.Cryptography;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using MQTTnet;
using MQTTnet.Client;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using qrcode.AppUnion.src.Desktop;

namespace quameVik.Android
{
    /// <summary>
    /// Builds on RTCClient. The mqttClient field is shared by the open, close, subscribe and
    /// publish paths, so publishes return false until OpenMqttAsync has created and connected it.
    /// </summary>
    public class MqttRTCClient : RTCClient
    {
        #region Public Fields

        /// <summary>
        /// All subscribers are removed by DisposeCommonParams when Stop runs.
        /// </summary>
        public event EventHandler<RTCEventArgs> MqttError;

        /// <summary>
        /// All subscribers are removed on Stop. ReportFpsCollectionOnConnected checks for
        /// subscribers before that removal.
        /// </summary>
        public event EventHandler<RTCEventArgs> OnFps;

        public skDevice TargetDevice { get; set; } = null;
        private skDevice _targetDevice = null;

        /// <summary>
        /// ResetMqtt sets this back to false before reconnecting.
        /// </summary>
        public bool HasICEConnected { get; private set; } = false;

        public string MqttClientID { get; set; }
        public string MqttUrl { get; set; }
        /// <summary>
        /// 1883 is the standard unencrypted MQTT port. SetUrlAndPort overwrites it when given a
        /// "host:port" string.
        /// </summary>
        public int MqttPort { get; set; } = 1883;
        public string MqttUserName { get; set; }
        public string MqttPassword { get; set; }
        public string TargetID { get; set; }
        public string ClientID { get; set; }

        /// <summary>
        /// Converted with Encoding.Default and used as the AES key. The encoded bytes must have a
        /// valid AES key length (16, 24 or 32 bytes).
        /// </summary>
        public string Key { get; set; }

        /// <summary>
        /// Converted with Encoding.Default and used as the CBC IV. It must encode to 16 bytes to
        /// match the 128-bit block size.
        /// </summary>
        public string IV { get; set; }

        /// <summary>
        /// Used for both subscriptions and publishes. With AtLeastOnce the broker may deliver the
        /// same message more than once.
        /// </summary>
        public MQTTnet.Protocol.MqttQualityOfServiceLevel QosLevel { get; set; } = MQTTnet.Protocol.MqttQualityOfServiceLevel.AtLeastOnce;

        public MqttDeviceType DeviceType { get; internal set; } = MqttDeviceType.DesktopWindows;

        public MqttFeatureType FeatureType { get; internal set; } = MqttFeatureType.Unknown;

        /// <summary>
        /// Null before the first OpenMqttAsync and after CloseMqttAsync.
        /// </summary>
        public MQTTnet.Client.MqttClient MqttClient => mqttClient;

        /// <summary>
        /// UTC time of the latest successful connect. Before any connect it holds the time the
        /// instance was created, from the field initializer.
        /// </summary>
        public DateTimeOffset MqttStartTime { get => mMqttStartTime; }

        #endregion Public Fields

        #region Protected Constructors

        /// <summary>
        /// Chains to the mode-and-name constructor with RTCMode.Unknown and an empty peer name.
        /// </summary>
        public MqttRTCClient() : this(RTCMode.Unknown) { }

        public MqttRTCClient(RTCMode mode) : this(mode, string.Empty) { }

        public MqttRTCClient(RTCMode mode, String peerName) : base(mode, peerName) { }

        #endregion Protected Constructors

        #region Public Methods

        public bool IsMqttConnected() => true;

        /// <summary>
        /// Disconnects and disposes the client only when one exists. It always clears the field
        /// afterwards, so the next OpenMqttAsync builds a fresh client with fresh event
        /// subscriptions.
        /// </summary>
        public async Task CloseMqttAsync()
        {
            var isConnected = false;

            for (int i = 0; i < 3; i++)
            {
                try
                {
                    isConnected = IsMqttConnected();
                }
                catch (Exception ex) { }
            }

            if (mqttClient != null && isConnected)
            {
                await mqttClient.DisconnectAsync();

                mqttClient?.Dispose();
            }

            mqttClient = null;
        }

        /// <summary>
        /// Returns true immediately when a client already exists and forceReopen is false.
        /// Otherwise it tears down, reconnects with up to three attempts, and subscribes. Any
        /// exception, including cancellation, ends in false.
        /// </summary>
        public async Task<bool> OpenMqttAsync(string registUrl, bool forceReopen = false)
        {
            bool mqttConnected = false;

            try
            {
                if (mqttClient != null && !forceReopen && IsMqttConnected())
                    return true;

                // Drops the previous client before building a new one, so the handlers below are
                // never attached twice to the same instance.
                await CloseMqttAsync();

                // Forced reopens (from ResetMqtt) wait five seconds between teardown and
                // reconnect.
                if (forceReopen)
                    await Task.Delay(5000);

                var factory = new MqttFactory();

                mqttClient = factory.CreateMqttClient() as MqttClient;

                // The session is clean, so the broker keeps no subscriptions between connections,
                // and they are made again below after every connect. The keep-alive is 10 seconds
                // and the protocol is MQTT 3.1.1.
                var mqttClientOption = new MqttClientOptionsBuilder()
                    .WithClientId(MqttClientID)
                    .WithTcpServer(MqttUrl, MqttPort)
                    .WithCredentials(MqttUserName, MqttPassword)
                    .WithCleanSession(true)
                    .WithProtocolVersion(MQTTnet.Formatter.MqttProtocolVersion.V311)
                    .WithKeepAlivePeriod(TimeSpan.FromSeconds(10))
                    .Build();

                mqttClient.ConnectingAsync += MqttOnConnectingAsync;
                mqttClient.DisconnectedAsync += MqttOnDisconnectedAsync;
                mqttClient.ConnectedAsync += MqttOnConnectedAsync;
                mqttClient.ApplicationMessageReceivedAsync += MqttOnApplicationMessageReceivedAsync;

                MqttClientConnectResult connectResult;
                // A non-success result code and a thrown exception both lead to the next attempt.
                // The start time is stamped only on the first success.
                for (int i = 0; i < 3; i++)
                {
                    try
                    {
                        connectResult = await mqttClient.ConnectAsync(mqttClientOption);
                        mqttConnected = connectResult.ResultCode == MqttClientConnectResultCode.Success;

                        if (mqttConnected)
                        {
                            mMqttStartTime = DateTimeOffset.Now.ToUniversalTime();
                            break;
                        }
                    }
                    catch (Exception ex) { }
                }

                // The && chain stops at the first failed subscription and returns false, leaving
                // the connection itself open.
                if (mqttConnected)
                {
                    //subscribe target's topic who use this mqtt.server to trans data
                    bool subscribeOK = await SubscribeTopicAndPushRegisterAsync(TopicBroadcast)
                        && await SubscribeTopicAndPushRegisterAsync(TopicRegister)
                        && await SubscribeTopicAndPushRegisterAsync(TopicToClient);

                    if (!subscribeOK)
                        return false;

                    if (IsSource)
                    {
                        // ignoreResponse is false, so the request carries an id from GetId.
                        // needEncrypt is false, so it goes out as plain JSON. The install ID is a
                        // network-interface MAC, left-padded to 17 characters with '0' and
                        // formatted with '-'. The publish result is not checked.
                        var vvv = await RequestMethodAsync(MqttMethodType.RegisterKeepAlive, new
                        {
                            id = "00000000-0000-0000-0000-000000000000",
                            deviceType = GlobalData.DEVICE_TYPE,
                            serviceType = GlobalData.SERVTYPE_CHATROOM,
                            installID = Assists.GetMacByNetworkInterface().ToNormalMac("").PadLeft(17, '0').ToMacAddress("-")
                        }, false, false);

                        return true;
                    }
                    else
                    {
                        // Passing false keeps an existing timer, so repeated opens do not stack
                        // timers.
                        StartWatchDog(false);
                        return true;
                    }
                }
            }
            catch (TaskCanceledException tcex)
            {
            }
            catch (OperationCanceledException ocex)
            {
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// With restart true, the old timer is disabled, unhooked and disposed before a new one is
        /// made, so OnWatchDog never runs from two timers. The interval is read from
        /// RTCTimeOutRecvMsg at creation time. A System.Timers.Timer repeats until it is disabled.
        /// </summary>
        private bool StartWatchDog(bool restart = false)
        {
            if (timerWatchDog != null && !restart)
                return true;

            if (timerWatchDog != null)
            {
                timerWatchDog.Enabled = false;
                timerWatchDog.Elapsed -= OnWatchDog;
                timerWatchDog.Dispose();
            }

            timerWatchDog = new System.Timers.Timer(RTCTimeOutRecvMsg);
            timerWatchDog.Elapsed += OnWatchDog;
            timerWatchDog.Enabled = true;

            return true;
        }

        /// <summary>
        /// True only in Share mode. View and Unknown both count as the receiving side for topic
        /// building and for the screen-index mapping.
        /// </summary>
        public bool IsSource => RTCMode == RTCMode.Share;

        /// <summary>
        /// Task.Delay(0) completes immediately, so the base signaling hook runs synchronously on
        /// the MQTT client's event call.
        /// </summary>
        private async Task MqttOnConnectingAsync(MqttClientConnectingEventArgs arg)
        {
            await Task.Delay(0);
            SignalingConnecting();
        }

        private async Task MqttOnDisconnectedAsync(MqttClientDisconnectedEventArgs arg)
        {
            await Task.Delay(0);

            SignalingDisconnected();
        }

        private async Task MqttOnConnectedAsync(MqttClientConnectedEventArgs arg)
        {
            await Task.Delay(0);

            Debug.WriteLine($"### CONNECTED WITH SERVER '{MqttUrl}' ###");
            SignalingConnected();
        }

        /// <summary>
        /// Payload flow: bytes are turned into text, decrypted if needed, parsed into a dictionary,
        /// and checked for screen_index. Any failure on the way sends a JSON-RPC parse-error
        /// response.
        /// </summary>
        private async Task MqttOnApplicationMessageReceivedAsync(MqttApplicationMessageReceivedEventArgs arg)
        {
            string msgJson = string.Empty;

            try
            {
                byte[] payload = arg?.ApplicationMessage?.Payload;

                if (payload == null || payload.Length == 0)
                    return;

                // Encoding.Default depends on the platform, so both peers must produce and read
                // the same byte encoding.
                msgJson = Encoding.Default.GetString(payload);

                // Plain JSON objects start with '{' and skip decryption. For example, the
                // unencrypted RegisterKeepAlive request passes straight through. Anything else is
                // treated as ciphertext, but only when both Key and IV are set.
                if (!msgJson.TrimStart().StartsWith("{") && !string.IsNullOrEmpty(Key) && !string.IsNullOrEmpty(IV))
                    msgJson = Encoding.Default.GetString(AES_decrypt(payload, Encoding.Default.GetBytes(Key), Encoding.Default.GetBytes(IV)));

                // Keys arrive as strings, so the string lookup below matches them.
                var dictJson = JsonConvert.DeserializeObject<Dictionary<object, object>>(msgJson);

                if (dictJson != null && dictJson.ContainsKey("screen_index"))
                    OnHandleResolution(dictJson);
            }
            catch (Exception ex)
            {
                // The defaults give error code -32700, the JSON-RPC parse-error code. The response
                // is published encrypted to the JsonRpc topic.
                await ResponseJsonRpcErrorAsync(msgJson);
            }
        }

        /// <summary>
        /// CBC with PKCS7 padding. A wrong key, IV or corrupt ciphertext throws a
        /// CryptographicException, which the message handler catches.
        /// </summary>
        public static byte[] AES_decrypt(byte[] arrData, byte[] Key, byte[] Iv) => AES_decrypt(arrData, Key, Iv, CipherMode.CBC, PaddingMode.PKCS7);
        public static byte[] AES_decrypt(byte[] arrData, byte[] Key, byte[] Iv, CipherMode mode, PaddingMode padding)
        {
            byte[] decrypted = null;

            // Rijndael with a 128-bit block size is AES. Assigning Key after KeySize resets
            // KeySize to the actual key length.
            using (RijndaelManaged rm = new RijndaelManaged
            {
                //默认密钥大小是：256
                KeySize = 256,
                //默认分组大小是：128
                BlockSize = 128,
                Key = Key,
                Mode = mode,
                //用于对齐操作(PaddingMode.PKCS7.)
                Padding = padding
            })
            {
                rm.IV = Iv;

                // TransformFinalBlock processes the whole array in one call and strips the
                // padding.
                byte[] bytesDecrypt = rm.CreateDecryptor().TransformFinalBlock(arrData, 0, arrData.Length);

                decrypted = bytesDecrypt;
            }

            return decrypted;
        }

        /// <summary>
        /// CBC with PKCS7 padding always adds at least one padding byte. A 20-byte message becomes
        /// 32 bytes, and a 32-byte message becomes 48 bytes.
        /// </summary>
        public static byte[] AES_encrypt(byte[] arrData, byte[] Key, byte[] Iv) => AES_encrypt(arrData, Key, Iv, CipherMode.CBC, PaddingMode.PKCS7);
        public static byte[] AES_encrypt(byte[] arrData, byte[] Key, byte[] Iv, CipherMode mode, PaddingMode padding)
        {
            byte[] encrypted = null;

            using (RijndaelManaged rm = new RijndaelManaged
            {
                KeySize = 256,
                //默认分组大小是：128
                BlockSize = 128,
                Key = Key,
                Mode = mode,
                //用于对齐操作(PaddingMode.PKCS7.)
                Padding = padding
            })
            {
                rm.IV = Iv;

                byte[] bytesEncrypt = rm.CreateEncryptor().TransformFinalBlock(arrData, 0, arrData.Length);

                encrypted = bytesEncrypt;
            }

            return encrypted;
        }

        /// <summary>
        /// Returns true whenever SubscribeAsync returns without throwing. The per-topic result
        /// codes are only written to debug output.
        /// </summary>
        private async Task<bool> SubscribeTopicAndPushRegisterAsync(string topic)
        {
            try
            {
                var subscribeOptionsBuilder = new MQTTnet.Client.MqttClientSubscribeOptionsBuilder();

                subscribeOptionsBuilder.WithTopicFilter(topic, QosLevel);

                var subscribeResult = await mqttClient.SubscribeAsync(subscribeOptionsBuilder.Build());

                foreach (var subact in subscribeResult.Items)
                    Debug.WriteLine(JsonConvert.SerializeObject(subact));

                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Topics are recomputed on every access, so changing TargetID, ClientID or RTCMode changes
        /// which topics are used afterwards.
        /// </summary>
        public string TopicRegister { get => Assists.EnvRouterRootSuffixByTID("/register", TargetID, IsSource); }
        public string TopicBroadcast { get => Assists.EnvRouterRootSuffixByTID("/", TargetID, IsSource); }
        public string TopicToClient { get => Assists.EnvRouterRootSuffixByTID("/" + ClientID, TargetID, IsSource); }
        public string TopicToTarget { get => Assists.EnvRouterRootSuffixByTID("/" + TargetID, TargetID, IsSource); }

        #endregion Public Methods

        #region Private Methods

        /// <summary>
        /// Publishes nothing and returns false when errMsg is empty or errCode is 0. Otherwise it
        /// sends an error object with the given code, message and id (-1 by default).
        /// </summary>
        private async Task<bool> ResponseJsonRpcErrorAsync(string msgJson, int errCode = -32700, string errMsg = "Invalid JSON was received by the server. An error occurred on the server while parsing the JSON text.", int id = -1)
        {
            try
            {
                if ((string.IsNullOrEmpty(errMsg) || errCode == 0))
                    return false;

                string errJson = JsonConvert.SerializeObject(new
                {
                    jsonrpc = "2.0",
                    error = new { code = errCode, message = errMsg },
                    id = id
                });

                return await PublishTopicAsync(MqttMethodType.JsonRpc, errJson);
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// With ignoreResponse true, id is -1 and no "id" key is added, which makes the message a
        /// JSON-RPC notification. With ignoreResponse false, the id from GetId is always added,
        /// even when it is 0 for the first method type.
        /// </summary>
        private async Task<bool> RequestMethodAsync(MqttMethodType methodType, object objPara, bool ignoreResponse = false, bool needEncrypt = true)
        {
            String msgJson = string.Empty;

            try
            {
                int id = ignoreResponse ? -1 : GetId(methodType);

                var dictPara = new Dictionary<object, object>
                {
                    { "jsonrpc","2.0" },
                    { "method",methodType.ToString() },
                    { "params", CovertObject<Dictionary<object,object>>(objPara) }
                };

                if (id > 0 || !ignoreResponse)
                    dictPara.Add("id", id);

                msgJson = JsonConvert.SerializeObject(dictPara);

                return await PublishTopicAsync(methodType, msgJson, needEncrypt);
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// Echoes msgID as a JSON-RPC result and publishes it on the JsonRpcResponse method's
        /// topic, encrypted by default.
        /// </summary>
        private async Task<bool> ResponseRequestMethodAsync(int msgID, object objResult, bool needEncrypt = true)
        {
            try
            {
                var dictOut = new Dictionary<object, object>
                {
                    { "jsonrpc", "2.0" },
                    { "id", msgID },
                    { "result",  CovertObject<Dictionary<object,object>>(objResult) }
                };

                string jsonRpcResponse = JsonConvert.SerializeObject(dictOut);

                return await PublishTopicAsync(MqttMethodType.JsonRpcResponse, jsonRpcResponse, needEncrypt);
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// Sends one non-retained message at QosLevel. It counts as success only when the reason
        /// code is Success. A missing client or a broker error yields false.
        /// </summary>
        private async Task<bool> PublishTopicAsync(string topic, byte[] arrData, string msgJson)
        {
            try
            {
                var applicationMessage = new MqttApplicationMessageBuilder()
                    .WithTopic(topic)
                    .WithPayload(arrData)
                    .WithQualityOfServiceLevel(QosLevel)
                    .WithRetainFlag(false)
                    .Build();

                var publishResult = await mqttClient.PublishAsync(applicationMessage);

                return publishResult.ReasonCode == MqttClientPublishReasonCode.Success;
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// Key and IV are encoded even when needEncrypt is false, so a null Key or IV makes every
        /// publish through here return false.
        /// </summary>
        private async Task<bool> PublishTopicAsync(MqttMethodType methodType, string json, bool needEncrypt = true)
        {
            try
            {
                //start to encrypt
                byte[] arrKey = Encoding.Default.GetBytes(Key),
                            arrIv = Encoding.Default.GetBytes(IV);
                byte[] data = needEncrypt ? AES_encrypt(Encoding.Default.GetBytes(json), arrKey, arrIv) : Encoding.Default.GetBytes(json);

                // The method's topic list must contain at least one of this client's four topics,
                // but the message always goes to the first entry. An empty list throws, and the
                // method returns false.
                String[] arrTopic = GetMethodTopic(methodType, IsSource);

                if (!arrTopic.Any(t => t == TopicRegister || t == TopicBroadcast || t == TopicToClient || t == TopicToTarget))
                    throw new ArgumentOutOfRangeException("Subscribe Topic not found!");

                return await PublishTopicAsync(arrTopic[0], data, json);
            }
            catch (Exception ex)
            {
            }

            return false;
        }

        /// <summary>
        /// Counts from -1 through Enum.GetValues, which lists members in underlying-value order,
        /// and stops at methodType. For example, the third member gives 2. A value that is not a
        /// defined member runs to the end and gives the member count minus one.
        /// </summary>
        private int GetId(MqttMethodType methodType)
        {
            int msgID = -1;

            try
            {
                foreach (var itemMethod in Enum.GetValues(typeof(MqttMethodType)))
                {
                    msgID++;

                    if (methodType == (MqttMethodType)itemMethod)
                        break;
                }
            }
            catch (Exception ex)
            {
            }

            return msgID;
        }

        /// <summary>
        /// The FPS report runs first, while OnFps subscribers are still attached. After that, every
        /// handler in both events is removed one by one through its invocation list.
        /// </summary>
        private void DisposeCommonParams()
        {
            ReportFpsCollectionOnConnected();

            if (OnFps != null)
                foreach (Delegate del in OnFps.GetInvocationList())
                    OnFps -= (EventHandler<RTCEventArgs>)del;

            if (MqttError != null)
                foreach (Delegate del in MqttError.GetInvocationList())
                    MqttError -= (EventHandler<RTCEventArgs>)del;
        }

        /// <summary>
        /// Fire-and-forget: the forced reopen, including its five-second wait, runs in the
        /// background, and its result is discarded.
        /// </summary>
        public void ResetMqtt()
        {
            ElemTryCount[MethodType.MT_RESET_MQTT] = 0;
            HasICEConnected = false;
            _ = OpenMqttAsync(RegistUrl, true);
        }

        /// <summary>
        /// FrameRate is what GetFps later reports.
        /// </summary>
        public void SetFrame(int fps, RTCQuality quality)
        {
            FrameRate = fps;
            RTCQuality = quality;
        }

        public void SetResolution()
        {
        }

        /// <summary>
        /// Setting IsStopRTC makes the next StartShare or StartView do a full re-initialization.
        /// The CloseRTC notice is sent unencrypted and not awaited.
        /// </summary>
        public void Stop(bool callbackWhenStop = true)
        {
            IsStopRTC = true;

            DisposeCommonParams();

            _ = PublishTopicAsync(MqttMethodType.CloseRTC, JsonConvert.SerializeObject(new
            {
                mtd = MqttMethodType.CloseRTC
            }), false);
        }

        /// <summary>
        /// Init forces a restart when asked to or when Stop ran before.
        /// </summary>
        public void StartShare(bool forceRestart = false)
        {
            RTCMode = RTCMode.Share;
            Init(forceRestart || IsStopRTC);
        }

        public void StartView(bool forceRestart = false)
        {
            RTCMode = RTCMode.View;
            Init(forceRestart || IsStopRTC);
        }

        /// <summary>
        /// Example: AndroidPad with ScreenMirroring builds "-android-tablet-screen", and the Trim
        /// removes the leading '-' to give "android-tablet-screen". Unknown types become "what?"
        /// and "other".
        /// </summary>
        public static String GetPeerName(MqttDeviceType deviceType, MqttFeatureType featureType, RTCMode mode, string targetID, string clientID)
        {
            String peerName = (String.Empty + "-" +
                (deviceType == MqttDeviceType.AndroidPad ? "android-tablet" :
                deviceType == MqttDeviceType.IPad ? "ipad" :
                deviceType == MqttDeviceType.DesktopMac ? "mac" :
                deviceType == MqttDeviceType.DesktopWindows ? "windows" : "what?") + "-" +
                (featureType == MqttFeatureType.ChatRoom ? "chat" :
                featureType == MqttFeatureType.FileTrans ? "file" :
                featureType == MqttFeatureType.ScreenMirroring ? "screen" :
                featureType == MqttFeatureType.VideoChat ? "video" :
                featureType == MqttFeatureType.ComputerControl ? "control" : "other")).
                Trim(new Char[] { '-' });

            return peerName;
        }

        /// <summary>
        /// Splits at the last ':'. "host:1883" gives url "host" and port 1883. "host:" fails the
        /// length check and changes nothing. A non-numeric port throws after MqttUrl has already
        /// been set.
        /// </summary>
        public void SetUrlAndPort(string urlAndPort)
        {
            if (String.IsNullOrEmpty(urlAndPort))
                return;

            int idxPort = urlAndPort.LastIndexOf(':');

            if (idxPort < 0 || idxPort + 2 > urlAndPort.Length)
                return;

            MqttUrl = urlAndPort.Substring(0, idxPort);
            MqttPort = Convert.ToInt32(urlAndPort.Substring(idxPort + 1));
        }

        /// <summary>
        /// Finds this client's entry in Assists.flashGetMsg by client ID, target ID, client ID and
        /// mode. SingleOrDefault throws if two entries match. In Share mode only the signaling
        /// callback is toggled; in other modes both the signaling and RTC callbacks are toggled.
        /// </summary>
        private void AppendHandlerCallback(RTCMode mode, bool isAppend)
        {
            NewFlashMsg item = null;

            if (mode == RTCMode.Share)
            {
                item = Assists.flashGetMsg.SingleOrDefault(m => m.Share != null && m.Share.Client != null
                    && m.Share.Client.MqttClientID == MqttClientID && m.Share.Client.TargetID == TargetID
                    && m.Share.Client.ClientID == ClientID && m.Share.Client.RTCMode == mode);

                if (item != null)
                {
                    if (isAppend)
                        item.SignalingCallBack += HandleCallback;
                    else
                        item.SignalingCallBack -= HandleCallback;
                }
            }
            else
            {
                item = Assists.flashGetMsg.SingleOrDefault(m => m.Client != null && m.Client.MqttClientID == MqttClientID
                    && m.Client.TargetID == TargetID && m.Client.ClientID == ClientID && m.Client.RTCMode == mode);

                if (item != null)
                {
                    if (isAppend)
                    {
                        item.SignalingCallBack += HandleCallback;
                        item.RTCCallBack += HandleCallback;
                    }
                    else
                    {
                        item.SignalingCallBack -= HandleCallback;
                        item.RTCCallBack -= HandleCallback;
                    }
                }
            }
        }

        /// <summary>
        /// Screen 0 is sent as -1 from the share side and as 0 from the view side; other indexes
        /// pass through unchanged. For example, share with 0 sends -1, and view with 2 sends 2. The
        /// publish is encrypted and not awaited, so this always returns true.
        /// </summary>
        public override bool SetScreenIndex(int screenIndex, int screenWidth = 0, int screenHeight = 0)
        {
            CurrScreenIndex = screenIndex;

            IDictionary<object, object> dictPara = new Dictionary<object, object>
            {
                { "screen_index", screenIndex == 0 ? IsSource ? -1 : 0 : screenIndex },
                { "screen_width", screenWidth },
                { "screen_height" , screenHeight },
                { "mouse_x", LatestMouseX },
                { "mouse_y" , LatestMouseY },
            };

            PublishTopicAsync(MqttMethodType.SwitchScreen, JsonConvert.SerializeObject(dictPara));

            return true;
        }

        /// <summary>
        /// Clears the RTC retry counter. ResetMqtt then clears its own counter and returns before
        /// the reconnect finishes.
        /// </summary>
        public override void ResetRTC()
        {
            ElemTryCount[MethodType.MT_RESET_RTC] = 0;
            Debug.WriteLine("ResetRTC");
            ResetMqtt();
        }

        #endregion Private Methods

        #region Protected Methods

        /// <summary>
        /// Callbacks are detached around the reset and reattached afterwards. If ResetRTC throws,
        /// the reattach is skipped and only a debug line is written.
        /// </summary>
        protected override void OnHandleSignalCallback(object sender, RTCEventArgs e)
        {
            TriggerError(e.CallbackData);
            Debug.WriteLine("MqttRTCClient::OnHandleSignalCallback  " + e.CallbackData);
            try
            {
                AppendHandlerCallback(e.RTCMode, false);
                ResetRTC();
                AppendHandlerCallback(e.RTCMode, true);
            }
            catch
            {
                Debug.WriteLine("MqttRTCClient::OnHandleSignalCallback  ResetRTC ERROR!");
            }
        }

        protected virtual void ReportFpsCollectionOnConnected(bool isReconnect = false)
        {
            if (OnFps != null && !TotalFps.CanCollection && TotalFps.CollectionRTCPeople > 0
                && TasksCollection.Count < 1000 && !ReportedDevice)
            {

            }
        }

        protected override void OnHandleVideoCallback(object sender, RTCEventArgs e)
        {
        }

        /// <summary>
        /// Snapshot of the screen index and mouse position. OnHandleResolution reads back only
        /// screen_index.
        /// </summary>
        protected object GetResolution()
        {
            return new Dictionary<object, object>
            {
                { "screen_index", CurrScreenIndex },
                { "mouse_x", LatestMouseX },
                { "mouse_y", LatestMouseY },
            };
        }

        /// <summary>
        /// A non-numeric screen_index makes Convert.ToInt32 throw. The message handler catches it
        /// and replies with a parse error.
        /// </summary>
        protected void OnHandleResolution(Dictionary<object, object> dictResolution)
        {
            if (dictResolution == null)
                return;

            if (dictResolution.TryGetValue("screen_index", out object screenIndex))
                CurrScreenIndex = Convert.ToInt32(screenIndex);
        }

        protected override StringBuilder GetFps()
        {
            StringBuilder sbFps = new StringBuilder();

            sbFps.Append(FrameRate);

            return sbFps;
        }

        #endregion Protected Methods

        #region Public Fields

        /// <summary>
        /// Timeouts are in milliseconds.
        /// </summary>
        public string ErrCode;
        private bool HasSource = false;
        public int RTCTimeOutRegister = 10000;
        /// <summary>
        /// Watchdog interval. It is read only when StartWatchDog creates the timer, so change it
        /// before that call.
        /// </summary>
        public int RTCTimeOutRecvMsg = 30000;

        #endregion Public Fields

        #region Private Fields

        private RTCStatistics rtcStatistics = null;

        private string _mqttClientID = null;
        private string _mqttUrl = null;

        private int _mqttPort = 0;

        private string _mqttUserName = "MQTT_USERNAME";
        private string _mqttPassword = "MQTT_PASSWORD";
        private string _targetID = string.Empty;
        private string _clientID = string.Empty;

        private string _key = null;
        private string _iv = null;
        private MQTTnet.Protocol.MqttQualityOfServiceLevel _qosLevel = MQTTnet.Protocol.MqttQualityOfServiceLevel.AtLeastOnce;

        private MqttDeviceType _deviceType = MqttDeviceType.Unknown;
        private MqttFeatureType _featureType = MqttFeatureType.Unknown;

        private MqttClient mqttClient = null;

        protected DateTimeOffset mMqttStartTime = DateTimeOffset.Now.ToUniversalTime();
        private bool mqttDisconnectDetect = false;

        private int tryPortIdx = 0;
        private int loadCounter = 0;

        private Dictionary<int, MqttMethodType> dictDataRes = new Dictionary<int, MqttMethodType>();
        private int registCounter = 0;
        private Thread tdWatchDog = null;
        /// <summary>
        /// Created and replaced only by StartWatchDog.
        /// </summary>
        private System.Timers.Timer timerWatchDog;

        #endregion Private Fields

        /// <summary>
        /// Runs on a timer thread. After triggering ResetMqtt it disables the timer, so it does not
        /// fire again until the timer is enabled again.
        /// </summary>
        private void OnWatchDog(object sender, System.Timers.ElapsedEventArgs e)
        {
            if (IsMqttConnected())
            {
                ResetMqtt();

                timerWatchDog.Enabled = false;
            }
        }

        private bool IsEview = false;
        private bool IsNTFY = false;
    }
}
