/*
 * Tracks open room sockets in a static dictionary keyed by device unique id, and owns the single
 * push socket. Every read and change of the dictionary happens under _lockObj. Send sockets are
 * registered under the target device's id, receive sockets under the local device's id. StartPush
 * creates the push socket and StopPush tears it down. OnPushCallback rebuilds it with changed
 * audio settings when a push result fails, and connection timeouts are passed to PushCallback
 * subscribers.
 */
using System;
using System.Collections.Generic;
using System.Net.Sockets;
using quameVik.CoreFoundation;
using quameVik.CoreModule;

namespace quameVik.Android
{
    public class MySocket
    {
        #region Data
        private static object _lockObj = new object();
        private static Dictionary<String, skWebSocketForRS> _sockets = new Dictionary<string, skWebSocketForRS>();
        private static skWebSocketForPush _pushSocket = null;
        /// <summary>
        /// This is the backing delegate for PushCallback; it is a field so that the timeout handler
        /// in OpenSocketForSend can raise it directly.
        /// </summary>
        private static EventHandler<PushEvent> _pushCallback;
        #endregion Data

        #region Event
        ///推送反馈事件
        public static event EventHandler<PushEvent> PushCallback
        {
            add { _pushCallback += value; }
            remove { _pushCallback -= value; }
        }
        #endregion Event

        #region Function
        /// <summary>
        /// Only Formal uses ServerAPI.Origin; every other RunType, including the default Dev2, uses
        /// Origin2.
        /// </summary>
        public static string UrlOrigin => ServerAPI.RunType == RunType.Formal ? ServerAPI.Origin : ServerAPI.Origin2;
        /// <summary>
        /// With isRemove true, lookup and removal happen under one lock, so two callers cannot both
        /// take the same socket out. Returns null for an unknown id.
        /// </summary>
        public static skWebSocketForRS Get(String uniqueId, Boolean isRemove = false)
        {
            lock (_lockObj)
            {
                if (_sockets.ContainsKey(uniqueId))
                {
                    var socket = _sockets[uniqueId];
                    if (isRemove)
                        _sockets.Remove(uniqueId);
                    return socket;
                }
                return null;
            }
        }

        /// <summary>移除Socket。因为Socket房间关闭引起的
        /// </summary>
        /// <param name="uniqueId"></param>
        public static void Remove(String uniqueId)
        {
            lock (_lockObj)
            {
                if (_sockets.ContainsKey(uniqueId))
                {
                    _sockets.Remove(uniqueId);
                }
            }
        }

        /// <summary>移除Socket。因为Socket房间关闭引起的
        /// </summary>
        /// <param name="dev"></param>
        public static void Remove(skDevice dev)
        {
            if (dev == null)
            {
                return;
            }
            lock (_lockObj)
            {
                if (_sockets.ContainsKey(dev.uniqueId))
                {
                    _sockets.Remove(dev.uniqueId);
                    return;
                }

                // Fallback for a socket stored under a different key: it matches on the device
                // inside the room. Returning right after Remove is required, because changing a
                // Dictionary while enumerating it makes the next MoveNext throw.
                foreach (var item in _sockets)
                {
                    if (item.Value.DevInRoom.uniqueId == dev.uniqueId)
                    {
                        _sockets.Remove(item.Key);
                        return;
                    }
                }
            }
        }

        public static void OpenSocketForRecv(skWebSocketForRS socketRecv, skDevice localDevice)
        {
            lock (_lockObj)
            {
                // Does nothing when the local id is already registered. Otherwise any entry keyed
                // by the room device's id is dropped first; Dictionary.Remove on an absent key
                // just returns false.
                if (_sockets.ContainsKey(localDevice.uniqueId) == false)
                {
                    _sockets.Remove(socketRecv.DevInRoom.uniqueId);
                    _sockets.Add(localDevice.uniqueId, socketRecv);
                }
            }
        }

        /// <summary>本地作为客户端建立RS连接
        /// </summary>
        public static void OpenSocketForSend(skWebSocketForRS socketSend, skDevice localDevice, skDevice targetDevice, String strCode)
        {
            lock (_lockObj)
            {
                if (_sockets.ContainsKey(targetDevice.uniqueId) == false)
                {
                    // Timeout handler: if the room never reached Connected, Success or Normal,
                    // subscribers get a PeerDeviceOut event for the peer and its entry is dropped.
                    // Remove takes _lockObj again, which works even on a thread already holding
                    // it, because Monitor locks are reentrant.
                    socketSend.OnStartRoomConnectCallBack = () =>
                    {
                        if (socketSend != null && socketSend.DevInRoom != null && socketSend.RoomConnectState != RoomConnectState.Connected && socketSend.RoomConnectState != RoomConnectState.Success && socketSend.RoomConnectState != RoomConnectState.Normal)
                        {
                            Common.Log(socketSend.DevInRoom.uniqueId + ":链接超时");
                            _pushCallback?.Invoke(socketSend, new PushEvent { ActionWS = Queue.PeerDeviceOut, Device = socketSend.DevInRoom });
                            Remove(socketSend.DevInRoom.uniqueId);
                        }
                    };

                    // Both steps run inside the lock, so another thread's Get cannot see this id
                    // until this call returns.
                    _sockets.Add(targetDevice.uniqueId, socketSend);
                    socketSend.ReportRoomConnectState(RoomConnectState.Connect, CloseCode.Err_OSS_Recv_Timeout, localDevice, targetDevice, strCode);
                }
            }
        }

        /// <summary>开启Push连接
        /// </summary>
        public static void StartPush(skDevice localDevice, skDeviceType type)
        {
            // A socket in LinkState.Normal is kept, so repeated calls do not reconnect. Any other
            // state closes the old socket before a new one replaces it.
            if (_pushSocket == null || _pushSocket.LinkState != LinkState.Normal)
            {
                if (_pushSocket != null)
                {
                    _pushSocket.Close();
                }
                lock (_lockObj)
                {
                    _pushSocket = new skWebSocketForPush(localDevice);
                    _pushSocket.DeviceType = type;
                    _pushSocket.OnPushStateCallback = OnPushCallback;
                    // The closure captures this local copy. If _pushSocket later points at a newer
                    // socket, the check below skips logout for this stale one. The handler clears
                    // itself first, so the socket stops referencing it.
                    var pushSocket = _pushSocket;
                    pushSocket.OnStartConnectCallBack = () =>
                    {
                        pushSocket.OnStartConnectCallBack = null;
                        if (_pushSocket == pushSocket && pushSocket.LinkState != LinkState.Normal)
                        {
                            ServerAPI.LogoutCallback?.Invoke(false, EventArgs.Empty);
                            Common.Log("首次连接CenterOSS超时,断开链接");
                        }
                    };
                    // video_first == 0 selects BusinessMode_Netvideo; any other value selects
                    // BusinessMode_PhoneWHNet.
                    _pushSocket.Connect(new RepeatInfo(),
                        Config.VideoSubtype.video_first == 0 ? quameVik.CoreModule.Queue.BusinessMode_Netvideo : Queue.BusinessMode_PhoneWHNet);
                }
            }
        }

        /// <summary>
        /// Clearing the field lets the next StartPush build a new socket; with no push socket the
        /// call does nothing.
        /// </summary>
        public static void StopPush()
        {
            if (_pushSocket != null)
            {
                _pushSocket.SendAbnormalLogout("普通点击退出");
                _pushSocket.Close();
                _pushSocket = null;
            }
        }

        /// <summary>Push链接状态回调
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public static void OnPushCallback(object sender, PushEvent e)
        {
            // Expects e.Args to be a PushArgs, since the direct cast throws for any other type.
            // Only a non-success ret triggers the restart.
            PushArgs pushArgs = (PushArgs)e.Args;
            if (pushArgs.ret != PushCode.Success)
            {
                Common.Log("try another audio stratgy, set audio codec format, reconnect ");
                ServerAPI.Config.SetValue("audioconfig", "srclibtype", e.PushGuard.CpSrclibType.ToString().ToLower());
                ServerAPI.Config.SetValue("audioconfig", "codectype", e.PushGuard.CpAudioCodecName.ToString());
                ServerAPI.Config.SetValue("Bussiness", "timelen", e.PushGuard.CpTimeLen.ToString());

                StopPush();
                // The restart device's device_type combines CastMac and Win, while the socket's
                // DeviceType is CastMac when video_first is 0 and Win otherwise.
                skDevice device = quameVik.CoreFoundation.MyJson.Clone<skDevice>(ServerAPI.LocalDevice);
                device.device_type = skDeviceType.CastMac | skDeviceType.Win;

                StartPush(device, Config.VideoSubtype.video_first == 0 ? skDeviceType.CastMac : skDeviceType.Win);
            }
        }
        #endregion Function
    }
}
