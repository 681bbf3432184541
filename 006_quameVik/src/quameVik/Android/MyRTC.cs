using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using quameVik.CoreFoundation;

namespace quameVik.Android
{
public class MyRTC
{
    public delegate void ServerConnCallback(string peerName, string message);
    public delegate void OnVideo(string peerName, IntPtr frame, int pitch, int flag, int height, int width);
    public delegate void OnAudio(string peerName, int value1, int value2, IntPtr data, int value3, int value4, int value5);
    public delegate void OnData(string peerName, IntPtr data, int length);

    #region webrtc

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError =true)]
    static extern bool AirWebrtc_Init(string p0);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_CeratePeerConnection(string p0, ServerConnCallback p1,string p2);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_SetMediaCallBack(string p0,[MarshalAs(UnmanagedType.FunctionPtr)] OnVideo p1,
 [MarshalAs(UnmanagedType.FunctionPtr)] OnVideo p2,
 [MarshalAs(UnmanagedType.FunctionPtr)] OnAudio p3,
 [MarshalAs(UnmanagedType.FunctionPtr)] OnData p4);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
        CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_Start(string p0);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern void AirWebrtc_RemoteSdpProcess(string p0, string p1, string p2);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
        CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern void AirWebrtc_AddIceCandidate(string p0, string p1);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
        CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern void AirWebrtc_Stop(string p0);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_DataChannelSend(string p0, IntPtr p1, Int32 p2);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_LiveInterface(string p0, string p1);

    [DllImport("libWebRTC.dll", CharSet = CharSet.Ansi,
            CallingConvention = CallingConvention.Cdecl, SetLastError = true)]
    unsafe static extern bool AirWebrtc_Exit();

    [DllImport("msvcrt.dll", EntryPoint = "memcpy", CallingConvention = CallingConvention.Cdecl)]
    public static extern void MemCopy( IntPtr dest, IntPtr src, int count);
    #endregion

    public static string ScreenshotFolder
    {
        get
        {
            return string.Empty;
        }
    }

    static List<string> ListViewScreen = new List<string>();

    static ServerConnCallback callBackRTC;
    static OnVideo callBackVideo;
    static OnVideo callBackManyVideo;
    static OnAudio callBackAudio;
    static OnData callBackData;

    static object lockerRTC = new object();
    static Dictionary<string, RTCClient> DictRTC = new Dictionary<string, RTCClient>();
    static string screenshotPath = string.Empty;
    static MyRTC()
    {
        screenshotPath = Folder.ScreenShotFolder;
        callBackRTC = new ServerConnCallback(MyConnCallback);
        callBackVideo = new OnVideo(VideoCallback);
        callBackManyVideo = new OnVideo(ManyVideoCallback);
        callBackAudio = new OnAudio(AudioCallback);
        callBackData = new OnData(DataCallback);
        InitWebrtc();
    }

    private static void LogEvent(string tag, string message, bool show = true, bool force = false)
    {
    }

    public static RTCClient GetClient(string peerName,
        RTCClient client= null, bool isRemove = false, bool isNewWhenNull = true)
    {
        lock (lockerRTC)
        {
            if (client == null && isRemove)
            {
                DictRTC.Remove(peerName);
                return null;
            }
            var blnAdd = false;
            if (client != null)
            {
                if (DictRTC.TryGetValue(peerName, out var c))
                {
                    if (c.ID == client.ID)
                    {
                        if (isRemove)
                        {
                            DictRTC.Remove(peerName);
                            return null;
                        }
                        else
                            return client;
                    }
                    c.Dispose();
                    c.Close();
                }
                DictRTC[peerName] = client;
#if DEBUG
                MyLog.Log($"GetClient {peerName} {client.ID} {c?.ID}", nameof(MyRTC));
#endif
                client = null;
                blnAdd = true;
            }

            if (DictRTC.TryGetValue(peerName, out client))
                return client;

            else if (isNewWhenNull == false)
                return null;
            else
            {
                if (blnAdd)
                    return client;
            }
            client = new RTCClient(peerName, callBackRTC, callBackVideo, callBackManyVideo, callBackAudio, callBackData);
            DictRTC[peerName] = client;
            return client;
        }
    }

    public static void RemoveClient(string peerName)
    {
        GetClient(peerName, null, true);
    }

    public static void RemoveClient(RTCClient client)
    {
        GetClient(client.PeerName, client, true);
    }

    private static void MyConnCallback(string peerName, string message)
    {
    }

    private unsafe static void AudioCallback(string peerName, int value1, int value2, IntPtr data, int value3, int value4, int value5)
    {
    }

    private unsafe static void DataCallback(string peerName, [In] IntPtr data, int length)
    {
        byte[] newBytes = new byte[length];
        Marshal.Copy(data, newBytes, 0, length);
        RTCClient client = GetClient(peerName, null, false, false);
        if (client != null && client.IsDisposed == false)
        {
            LogSocket2Data? logSocket = null;
            try
            {
                logSocket = new LogSocket2Data(peerName)
                {
                    DataLength = length,
                    Data = newBytes,
                    DataText = Encoding.UTF8.GetString(newBytes)
                };
            }
            catch (Exception ex)
            {
                MyLog.LogException(ex);
            }
            client.OnRTCDataReceive(newBytes, logSocket);
        }
    }

    private unsafe static void VideoCallback(string peerName, IntPtr frame, int pitch, int flag, int height, int width)
    {
        OnVideoFrame(peerName, frame, pitch, flag, height, width);
    }
    private unsafe static void ManyVideoCallback(string peerName, IntPtr frame, int pitch, int flag, int height, int width)
    {
        OnVideoFrame(peerName, frame, pitch, flag, height, width, true);
    }

    private static unsafe void OnVideoFrame(string peerName, IntPtr frame, int pitch, int flag, int height, int width, bool isMany = false)
    {
        byte[] bufferArrayDest = null;
        RTCClient client = GetClient(peerName, null, false, false);

        try
        {
            bufferArrayDest = new byte[pitch * 4 * height];
            fixed (byte* arrSend = bufferArrayDest)
            {
                MyRTC.MemCopy((IntPtr)arrSend, frame, pitch * 4 * height);
            }
            if (client != null && client.IsDisposed == false)
            {
                if (isMany)
                    client.OnRTCManyVideoReceive(bufferArrayDest, pitch, flag, height, width);
                else
                    client.OnRTCVideoReceive(bufferArrayDest, pitch, flag, height, width);
            }
        }
        catch (Exception ex)
        {
            MyLog.LogException(ex);
        }
    }

    private static bool InitWebrtc()
    {
        return AirWebrtc_Init(screenshotPath);
    }

    public static bool CeratePeerConnection(string peer_name, string jsonParams)
    {
       return AirWebrtc_CeratePeerConnection(peer_name, callBackRTC, jsonParams);
    }

    public static bool SetMediaCallBack(string peer_name)
    {
       return AirWebrtc_SetMediaCallBack(peer_name, callBackVideo, callBackManyVideo, callBackAudio, callBackData);
    }

    public static void SetRemoteSdp(string peer_name, RTCSdpType typeSdp, string sdp)
    {
        AirWebrtc_RemoteSdpProcess(peer_name, typeSdp == RTCSdpType.SKY_ANSWER ? "1": "0", sdp);

    }
    public static void AddIceCandidate(string peer_name,string ice)
    {
        AirWebrtc_AddIceCandidate(peer_name, ice);
    }
    public static bool Start(string peer_name)
    {
        return AirWebrtc_Start(peer_name);
    }

    public static void Stop(string peer_name)
    {
        while (peer_name.EndsWith("\0"))
            peer_name = peer_name.Substring(0, peer_name.Length - 1);
        AirWebrtc_Stop(peer_name);
    }

    public static void Exit()
    {
        AirWebrtc_Exit();
    }

    public static void DisposeAll()
    {
        lock (lockerRTC)
        {
            foreach (var client in DictRTC.Values.ToList())
            {
                client.Close();
                client.Dispose();
            }
            DictRTC.Clear();
        }
    }
    public static bool SetOptions(string peer_name, int screenIndex, int fps,
        int screenWidth, int screenHeight, RTCQuality quality)
    {
        return true;
    }
    public static bool SetRtcState(string peer_name, int screenIndex, int fps,
        int screenWidth, int screenHeight, RTCQuality quality)
    {
        return true;
    }
    public static bool SetMouseState(string peer_name, bool MouseEnabled)
    {
        return true;
    }
    public static bool SetCameraState(string peer_name, int CameraIndex, bool CameraEnabled)
    {
        return true;
    }
    public static bool SetDataChannelState(string peer_name, RTCOpenWay openWay,
        int MaxRetransmitTime = 2000, int MaxRetransmits = 5, int RetransmitsMode = 0)
    {
        return true;
    }
    public static bool ChangeState(string peer_name, RTCMode mode,
        RTCControlType controlType, bool isPause, bool isLocal = false)
    {
        return true;
    }
    public static bool GetScreenInfo(string peer_name, int screenIndex = -1)
    {
        return true;
    }
    public static bool GetRtcState(string peer_name)
    {
        return true;
    }
    public static bool SendData(string peer_name, byte[] arrData)
    {
        return false;
    }
}
}
