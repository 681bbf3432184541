// Stand-ins for outside things that parts 006 and 007 (the BTPhone assembly) call: the phone
// connection that posts the usage statistics (DeviceConnect: never connected, so nothing is sent),
// the statistics user info, the USB device table (PpdOperation: knows no device) and the native
// Bluetooth/audio helper DLL (DllHelper: takes the callbacks and never calls them).
using System;
using System.IO;

namespace quameVik.CoreModule
{
    public class DeviceConnect
    {
        private static readonly DeviceConnect mInstance = new DeviceConnect();

        public static DeviceConnect Instance()
        {
            return mInstance;
        }

        public bool IsConnect
        {
            get { return false; }
        }

        public DeviceConnectChannel BbyhbQR5yO
        {
            get { return null; }
        }
    }

    public class DeviceConnectChannel
    {
        public int Port { get; set; }

        public MemoryStream GetXmlData(skActionItem item)
        {
            return new MemoryStream();
        }

        public int PostActionData(MemoryStream data)
        {
            return -1;
        }
    }

    public class skUserStatInfo
    {
        public static readonly skUserStatInfo Instance = new skUserStatInfo();

        public string SeR4H09IsA { get { return string.Empty; } }
        public string Bvb4Ustm3w { get { return string.Empty; } }
    }

    public static class PpdOperation
    {
        public static string GetUsbVersion(string modelName, ref bool isFound)
        {
            isFound = false;
            return string.Empty;
        }
    }

    public static class DllHelper
    {
        public static void PB_PrintCallback(DIH_PrintCallback_Delegate callback, IntPtr data)
        {
        }

        public static void PB_StatusChangedCallback(DIH_ConnectChangedCallback_Delegate callback, IntPtr data)
        {
        }
    }
}
