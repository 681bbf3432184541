/*
 * Sets up and holds shared state for receiving mirrored screens, with every field, event and
 * property declared static, so the process works with one set of ports, devices and DNS-SD
 * records. The static constructor first sets fixed defaults: ports 5000, 7000 and 8100, Android
 * video port 5900, empty strings and empty Bonjour dictionaries. Inside one try block it then
 * creates the device table and its lock, builds the service name from the executable and machine
 * names, binds six handler methods into a callback struct, copies that struct to unmanaged memory,
 * and runs USB and then Android setup. Device records live in a string-keyed dictionary next to
 * deviceLock, and two more string-keyed dictionaries hold JmDNS instances and their service
 * records.
 */
using AppUnion;
using quameVik.CoreFoundation;
using javax.jmdns;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Net.NetworkInformation;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    public partial class MyAirPlay
    {
        /// <summary>
        /// Sequential layout keeps the six delegate fields in declaration order when
        /// Marshal.StructureToPtr copies the struct, and each delegate field is marshaled as a
        /// function pointer. Any reader of the unmanaged block therefore sees them in this order,
        /// and reordering these fields changes the layout of the block.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private struct AirPlayCallbacks
        {
            /// <summary>
            /// Each of the six fields is set once in the static constructor to the matching handler
            /// of this class, for example ConnectedCallback to OnDeviceConnected and FrameCallback
            /// to OnVideoFrame.
            /// </summary>
            public DeviceConnectedCallback ConnectedCallback;

            public DeviceDisconnectedCallback DisconnectedCallback;

            public DeviceInfoCallback InfoCallback;

            public DeviceDataCallback DataCallback;

            public VideoFrameCallback FrameCallback;

            public DeviceStatusCallback StatusCallback;
        }

        private static EventHandler<AdbEventArgs> adbErrorHandler;

        private static Thread androidLoadThread;

        private static Thread androidStartThread;

        /// <summary>
        /// adbPathValue, adbFolder and androidSerial start as string.Empty rather than null, so
        /// string members can be called on them before anything else assigns them.
        /// </summary>
        private static string adbPathValue;

        private static string adbFolder;

        private static string androidSerial;

        private static Android_VideoCallback_Delegate androidVideoCallback;

        private static Android_VideoCallback_Disconnect_Delegate androidDisconnectCallback;

        /// <summary>
        /// Defaults to 5900, set before the static constructor's try block.
        /// </summary>
        private static int androidVideoPort;

        /// <summary>
        /// Explicitly set to false in the static constructor, which is the same as the field's
        /// default value.
        /// </summary>
        private static bool androidInitialized;

        private static EventHandler usbDeviceChangedHandler;

        private static EventHandler<UsbDeviceArgs> usbDeviceReadingHandler;

        private static QT_VideoCallback_Delegate qtVideoCallback;

        private static QT_AudioCallback_Delegate qtAudioCallback;

        private static USBDeviceConnectionStatusCallback usbConnectionCallback;

        private static Thread usbLoadThread;

        private static Thread usbStartThread;

        private static Thread driverInstallThread;

        private static Thread bonjourThread;

        /// <summary>
        /// Created before the static constructor's try block, so this lock object exists even when
        /// a step inside that block throws.
        /// </summary>
        private static object usbLock;

        private static string usbServiceName;

        private static string airPlayLogFile;

        /// <summary>
        /// Maps each string key to a list of JmDNS service records. The dictionary is created
        /// before the try block, so it is never null once the type has initialized.
        /// </summary>
        private static Dictionary<string, List<ServiceInfo>> bonjourServices;

        /// <summary>
        /// Maps each string key to a list of JmDNS instances. CreateDNS returns a list of this same
        /// element type.
        /// </summary>
        private static Dictionary<string, List<JmDNS>> bonjourDns;

        private static EventHandler startBonjourHandler;

        private static EventHandler stopBonjourHandler;

        private static EventHandler<AirPlayDevice> renderVideoHandler;

        private static EventHandler<AirPlayDevice> renderAudioHandler;

        private static EventHandler<AirPlayDevice> connectChangedHandler;

        private static EventHandler<AirPlayDevice> autoConnectedHandler;

        /// <summary>
        /// A plain object used as a monitor target. It stays null if the static constructor's try
        /// block fails before its first statement completes.
        /// </summary>
        private static object deviceLock;

        /// <summary>
        /// Holds one AirPlayDevice per string key. Dictionary.Add throws on a duplicate key, while
        /// the indexer overwrites the existing entry.
        /// </summary>
        private static Dictionary<string, AirPlayDevice> devices;

        /// <summary>
        /// Kept in a static field so the six delegates stay referenced for the life of the process.
        /// A function pointer marshaled from a delegate is only usable while that delegate has not
        /// been collected, and the unmanaged copy at callbacksPtr does not keep them alive.
        /// </summary>
        private static AirPlayCallbacks airPlayCallbacks;

        /// <summary>
        /// Remains IntPtr.Zero until the static constructor allocates the block. Memory from
        /// Marshal.AllocHGlobal is not reclaimed by the garbage collector and stays valid until
        /// Marshal.FreeHGlobal is called on it.
        /// </summary>
        private static IntPtr callbacksPtr;

        private static bool serviceStarted;

        /// <summary>
        /// Set from a format string filled with the executable's name and the machine name. It
        /// stays string.Empty if the try block throws before that step.
        /// </summary>
        private static string serviceName;

        /// <summary>
        /// portRaop, portAirPlay and portMirror default to 5000, 7000 and 8100. They are assigned
        /// before the try block, so they hold these values whatever happens inside it.
        /// </summary>
        private static int portRaop;

        private static int portAirPlay;

        private static int portMirror;

        public static event EventHandler<AdbEventArgs> AdbError
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static string AdbPath
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return null;
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void InitUsbAndroid()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void LoadAndroidDevice(bool blnKill = false)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void LoadAndroidDeviceCore()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool CheckAdb()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static Size GetDeviceScreenSizeForAndroid(string deviceID)
        {
            return default(Size);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string GetDevicePropertyForAndroid(string deviceID, string propertyKey = "")
        {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool GetDeviceKeyboardVisibleForAndroid(string deviceID)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetDeviceScreenOnOrOff(string deviceID)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SendCenterNotify(string deviceID)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetDeviceScreenFpsAndResolution(int fps, int resolution)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetDeviceScreenFpsAndResolution(AirPlayDevice dev, int fps, int resolution)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StopAndroid(AirPlayDevice dev)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StartAndroid(AirPlayDevice dev)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void StartAndroidThread(object state)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void SendAndroidScreenSettings(AirPlayDevice dev, int fps, int resolution)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnAndroidVideo(IntPtr handle, string deviceId, IntPtr data, int length, int width, int height, long timestamp)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void CloseAndroid(AirPlayDevice dev)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnAndroidDisconnect(IntPtr handle, string deviceId)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string GetOSVerionForAndroid(int sdkVer)
        {
            return null;
        }

        public static event EventHandler UsbDeviceChanged
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static event EventHandler<UsbDeviceArgs> UsbDeviceReading
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void InitUsb()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnUsbConnectionStatus(USBConnectionStatus status, string deviceId, string deviceName, IntPtr context)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void UsbDeviceChangedThread(object state)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void OnUsbDeviceChanged()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StopUsb()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StartUsb(AirPlayDevice dev)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool CheckUsbDevice(string deviceId, bool force = false)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void StartUsbThread(object state)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool ConnectUsbDevice(AirPlayDevice dev, bool silent = false, bool retry = false)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void LoadUsbDevice()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void LoadUsbDeviceCore()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static AirPlayDevice FindUsbDevice(string deviceId = "")
        {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool IsUsbDeviceReady(AirPlayDevice dev)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool IsGarroVikCast()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool OpenUsbService(bool forceRestartUsbService = false)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void InstallUsbDriver(AirPlayDevice dev, EventHandler<InstallDriverArg> callback)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void InstallUsbDriverThread(object state)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void SendUsbScreenSettings(AirPlayDevice dev, int fps, int resolution)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetDeviceScreenScale(AirPlayDevice dev, int resolution)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnUsbVideo(IntPtr handle, string deviceId, IntPtr data, int length, int width, int height)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnUsbAudio(IntPtr handle, string deviceId, IntPtr data, int length)
        {
        }

        public static event EventHandler OnStartBonjour
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static event EventHandler OnStopBonjour
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static List<JmDNS> CreateDNS()
        {
            return null;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StartBonjourService(string hanlde, int portRoap, int portAirPlay, string serviceName)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void StartBonjourThread(object state)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StopBonjourService(string handle, EventHandler callback = null)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StopBonjourAllService()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void StopBonjourThread(object state)
        {
        }

        public static event EventHandler<AirPlayDevice> RenderVideo
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static event EventHandler<AirPlayDevice> RenderAudio
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static event EventHandler<AirPlayDevice> ConnectChanged
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static event EventHandler<AirPlayDevice> AutoConnected
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            add
            {
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            remove
            {
            }
        }

        public static int PortRaop
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return 0;
            }
        }

        public static int PortAirPlay
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return 0;
            }
        }

        public static int PortMirror
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return 0;
            }
        }

        public static string Name
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return null;
            }
        }

        public static List<AirPlayDevice> ListDevice
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Runs once, before the first use of any static member of the class. An exception in the
        /// assignments before the try block would make every later use of the type throw
        /// TypeInitializationException. An exception inside the try is logged and swallowed
        /// instead, so type initialization still completes, but the remaining steps in the block
        /// never run.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        static MyAirPlay()
        {
            clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.v9ZQY6KoVGu();
            y9PjTNW3rcx1SeCbcKR.KHvKkEWnxThWyInMhbu.RISCBdWz10l3S();
            adbPathValue = string.Empty;
            adbFolder = string.Empty;
            androidSerial = string.Empty;
            androidVideoPort = 5900;
            androidInitialized = false;
            usbLock = new object();
            usbServiceName = clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(46208);
            airPlayLogFile = string.Empty;
            bonjourServices = new Dictionary<string, List<ServiceInfo>>();
            bonjourDns = new Dictionary<string, List<JmDNS>>();
            callbacksPtr = IntPtr.Zero;
            serviceStarted = false;
            serviceName = string.Empty;
            portRaop = 5000;
            portAirPlay = 7000;
            portMirror = 8100;
            // Example: if Marshal.AllocHGlobal throws, callbacksPtr stays IntPtr.Zero, and
            // StructureToPtr, InitUsb, InitUsbAndroid and the version log are all skipped. Only
            // the exception text is logged, while deviceLock, devices, serviceName and the
            // callback struct keep the values already assigned.
            try
            {
                // Created first in the block, so the lock and the device table exist before the
                // callbacks are bound and before USB setup starts.
                deviceLock = new object();
                devices = new Dictionary<string, AirPlayDevice>();
                // The format string comes from the call here, and its two arguments are the
                // executable's file name without extension and the machine name. For example, an
                // executable at C:\Apps\Viewer.exe on machine PC1 supplies Viewer and PC1.
                serviceName = string.Format(clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(46256),  Path.GetFileNameWithoutExtension(Application.ExecutablePath), Environment.MachineName);
                // Each assignment converts a handler method group to its delegate type. This
                // compiles only while the handler's parameter list matches that delegate's
                // signature.
                airPlayCallbacks.ConnectedCallback = OnDeviceConnected;
                airPlayCallbacks.DisconnectedCallback = OnDeviceDisconnected;
                airPlayCallbacks.InfoCallback = OnDeviceInfo;
                airPlayCallbacks.DataCallback = OnDeviceData;
                airPlayCallbacks.FrameCallback = OnVideoFrame;
                airPlayCallbacks.StatusCallback = OnDeviceStatus;
                // Marshal.SizeOf gives the unmanaged size, where each delegate field takes one
                // pointer: six pointers come to 48 bytes in a 64-bit process and 24 bytes in a
                // 32-bit one.
                callbacksPtr = Marshal.AllocHGlobal(Marshal.SizeOf<AirPlayCallbacks>(airPlayCallbacks));
                // fDeleteOld is false because the block was just allocated and holds no earlier
                // structure. Passing true would make the marshaler try to free substructures read
                // from uninitialized memory.
                Marshal.StructureToPtr(airPlayCallbacks, callbacksPtr, fDeleteOld: false);
                // USB setup and then Android setup run only after the callback block is in place.
                // Both are skipped if any earlier step in this block throws.
                InitUsb();
                InitUsbAndroid();
                Common.LogVersion(clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(46278), clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(38868));
            }
            catch (Exception ex)
            {
                // ToString includes the exception type, message and stack trace, and the whole
                // text is logged together with a second string argument.
                Common.LogException(ex.ToString(), clsNfCW5ihgrTfMGr2t.nOa5GrWG2nyJB8Fnt2P.F4uQYdPRqYq(46310));
            }
        }

        /// <summary>
        /// Every field of this class is static, so an instance carries no state of its own.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public MyAirPlay()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void SetName(string appName, string machineName = "")
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void Dispose(bool isAndroid)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void DisposeAll()
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool PortInUse(int port)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static int GetAvailablePort(int intStartPort)
        {
            return 0;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static bool CheckPorts()
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool StartService(string handle)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool StartService(string handle, string airPlayServiceName)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static bool StartService(string handle, string airPlayServiceName, string logFileOfAirPlay, int portRoap = -1, int portAirPlay = -1, int portMirror = -1)
        {
            return true;
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public static void StopService(string handle, string deviceId, EventHandler callback = null)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static AirPlayDevice GetDevice(string deviceId)
        {
            return null;
        }

        /// <summary>
        /// Bound to ConnectedCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnDeviceConnected(string handle, string deviceId, string deviceName)
        {
        }

        /// <summary>
        /// Bound to DisconnectedCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnDeviceDisconnected(string handle, string deviceId)
        {
        }

        /// <summary>
        /// Bound to InfoCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnDeviceInfo(string handle, string deviceId, int value, string info)
        {
        }

        /// <summary>
        /// Bound to DataCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnDeviceData(string handle, string deviceId, IntPtr data)
        {
        }

        /// <summary>
        /// Bound to FrameCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnVideoFrame(string handle, string deviceId, IntPtr data, int width, int height)
        {
        }

        /// <summary>
        /// Bound to StatusCallback in the static constructor.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        private static void OnDeviceStatus(string handle, string deviceId, int status)
        {
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        private static Image CreateImage(byte[] data, int width, int height, PixelFormat format)
        {
            return null;
        }
    }
}
