using System;
using System.Runtime.InteropServices;

namespace quameVik.CoreModule
{
    /// <summary>
    /// The callback types of the native cast service, from the half of this partial class that is
    /// not in the repo (its DllImports). Each takes what its handler in MyAirPlay.cs takes.
    /// </summary>
    public partial class MyAirPlay
    {
        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void DeviceConnectedCallback(string handle, string deviceId, string deviceName);

        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void DeviceDisconnectedCallback(string handle, string deviceId);

        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void DeviceInfoCallback(string handle, string deviceId, int value, string info);

        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void DeviceDataCallback(string handle, string deviceId, IntPtr data);

        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void VideoFrameCallback(string handle, string deviceId, IntPtr data, int width, int height);

        [UnmanagedFunctionPointer(CallingConvention.StdCall, CharSet = CharSet.Unicode)]
        private delegate void DeviceStatusCallback(string handle, string deviceId, int status);

        private enum USBConnectionStatus
        {
            Disconnected,
            Connected
        }

        private delegate void USBDeviceConnectionStatusCallback(USBConnectionStatus status, string deviceId, string deviceName, IntPtr context);

        private delegate void QT_VideoCallback_Delegate(IntPtr data, int width, int height);

        private delegate void QT_AudioCallback_Delegate(IntPtr data, int length);

        private delegate void Android_VideoCallback_Delegate(IntPtr data, int width, int height);

        private delegate void Android_VideoCallback_Disconnect_Delegate();
    }
}
