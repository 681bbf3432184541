// Stand-ins for outside things that parts 006 and 007 (the BTPhone assembly) call: the statistics
// user info (skUserStatInfo: empty), the USB device table (PpdOperation: knows no device), the
// native Bluetooth/audio helper DLL (DllHelper: takes the callbacks and never calls them), the
// Java mDNS library (javax.jmdns) and another program's namespace (AppUnion).
using System;

namespace quameVik.CoreModule
{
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

// The Java mDNS library (JmDNS) that MyAirPlay announces its AirPlay service with: no package
// serves it for .NET. Only the type names MyAirPlay holds in its fields; it announces nothing.
namespace javax.jmdns
{
    public class JmDNS
    {
    }

    public class ServiceInfo
    {
    }
}

// Another program's namespace that MyAirPlay imports and takes nothing from.
namespace AppUnion
{
}
