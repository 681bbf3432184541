/*
 * Holds static state for Bluetooth device records keyed by hardware address, with a lock object
 * and a second dictionary for records that are waiting to be removed. The static constructor runs
 * once before first use. It wraps the two callback handlers in delegates, records whether a
 * required DLL is missing from Folder.AppFolder, and fixes a text-file path under
 * Folder.TempFolder for inactive devices. It then hands the parameterless support check to
 * ThreadMgr.Start with an MTA apartment. The public surface pairs StartService and StopService
 * with lookups that map a device name and address, an AirPlayDevice or a machine ID to a
 * BluetoothDevice, and with add and remove calls for Android devices.
 */
using quameVik.CoreFoundation;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;

namespace quameVik.CoreModule
{
    /// <summary>
    /// 鼠标代理
    /// </summary>
    public class MyBluetooth
{
        public static event EventHandler<BluetoothDevice> ConnectChanged;

        static bool isInit = false;
        static bool isDoInit = false;
        static DIH_PrintCallback_Delegate printCallback;
        static DIH_ConnectChangedCallback_Delegate statusChangedCallback;
        static Thread thDisconnectTimeout;

        /// <summary>
        /// 锁定记录的字典数据的锁对象
        /// </summary>
        static object lockrecordDictDevice = new object();
        /// <summary>
        /// 通过设备硬件地址记录的蓝牙设备字典记录
        /// </summary>
        private static Dictionary<string, BluetoothDevice> dictBluetoothDevices = new Dictionary<string, BluetoothDevice>();
        /// <summary>
        /// 保存在现有线程字典中的键已经断开连接的设备记录，以便线程过后删除
        /// </summary>
        private static Dictionary<string, BluetoothDevice> dictNeedRemoveThreadDevicesKeyDisConnected = new Dictionary<string, BluetoothDevice>();

        /// <summary>
        /// 用于存储断开连接的设备，不活动的设备
        /// </summary>
        private static string pathInactiveBluetoothDevices = string.Empty;

        private static bool IsCheckingSupport { get; set; }

        public static string PathBluetoothSupport
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Computed once in the static constructor, so a DLL copied into the application folder
        /// later does not change it until the process restarts.
        /// </summary>
        static bool noFindBluetoothSupport = false;

        /// <summary>
        /// 蓝牙设备字典记录
        /// </summary>
        public static Dictionary<string, BluetoothDevice> DictDevice
        {
            get
            {
                return null;
            }
        }


        /// <summary>
        /// IOS 16 USE + coordinates, (no path) 导致坐标错位
        /// <para>解决方案：使用单独的连接方式进行相应的处理，而无须获取 Apple S and Inc. - 12 的 vid_pid </para>
        /// </summary>
        public static bool IsUsePlusCoordinatesOnIOS16
        {
            get
            {
                // Returns the constant true; no field or setting affects it.
                return true;
            }
        }


        static MyBluetooth()
        {
            printCallback = new DIH_PrintCallback_Delegate(printCallback_OnCallback);
            statusChangedCallback = new DIH_ConnectChangedCallback_Delegate(StatusChangedCallback_OnCallback);

            // Path.Combine joins the application folder with the file name, so the check looks
            // only in that folder and not on any search path.
            noFindBluetoothSupport = !File.Exists(Path.Combine(Folder.AppFolder, "iTunesMobileDevice.dll"));
            // Only the path is fixed here; the file is neither created nor read at this point.
            pathInactiveBluetoothDevices = Path.Combine(Folder.TempFolder, "inactivebluetoothdevices.txt");
            // The method group converts to ThreadStart, which takes no arguments. It therefore
            // binds to the parameterless private CheckBluetoothSupport, not to the public overload
            // whose callback parameter is optional.
            ThreadMgr.Start(new ThreadStart( CheckBluetoothSupport), string.Empty, true, ApartmentState.MTA, -1);
        }

        [MTAThread]
        private static void CheckBluetoothSupport()
        {
        }
        /// <summary>
        /// 根据设备机器ID获取蓝牙设备
        /// </summary>
        /// <returns></returns>
        private static BluetoothDevice GetBluetoothDevice(string machineID)
        {
            // Inside this class, a call with one string argument resolves to this private
            // overload, while a call with two strings selects the public name-and-address
            // overload.
            return null;
        }
        /// <summary>
        /// airplay被动生成配对的蓝牙设备，android设备
        /// </summary>
        /// <param name="airplayDevice">Airplay设备</param>
        /// <param name="raiseEvent">是否引发事件</param>
        /// <returns></returns>
        public static BluetoothDevice AddDeviceForAndroid(AirPlayDevice airplayDevice, bool raiseEvent = true)
        {
            return null;
        }

        /// <summary>
        /// 移除指定设备
        /// </summary>
        /// <param name="deviceID">设备ID</param>
        public static void RemoveDeviceForAndroid(string deviceID)
        {

        }



        private static void printCallback_OnCallback(string msg,
            Int32 pValue,
            IntPtr pData)
        {
        }

        private static void StatusChangedCallback_OnCallback(
        UInt32 nType,
        String pName,
        Int32 nLength,
        IntPtr pData)
        {
        }

        static void data_OnChanged(object sender, BluetoothDevice e)
        {

        }

        /// <summary>
        /// 启动蓝牙数据服务
        /// </summary>
        /// <returns></returns>
        public static bool StartService()
        {
            string errMsg = string.Empty;
            // Same forwarding as in the audio class: errMsg starts empty and its value is
            // discarded after the call.
            return StartService(ref errMsg);
        }

        /// <summary>
        /// 启动蓝牙数据服务
        /// </summary>
        /// <param name="errMsg"></param>
        /// <returns></returns>
        public static bool StartService(ref string errMsg)
        {
            return true;
        }

        /// <summary>
        /// 停止服务
        /// </summary>
        public static void StopService()
        {


        }



        /// <summary>
        /// 获取蓝牙设备信息
        /// </summary>
        /// <param name="deviceName">蓝牙设备名称</param>
        /// <param name="bluetoothMacAddress">iOS Bluetooth Mac Address</param>
        /// <returns></returns>
        public static BluetoothDevice GetBluetoothDevice(string deviceName, string bluetoothMacAddress)
        {
            return null;
        }

        /// <summary>
        /// 获取蓝牙设备信息
        /// </summary>
        /// <param name="dev">typeofl AirPlay 设备</param>
        /// <param name="mainFormCount">第几个窗口</param>
        /// <returns></returns>
        public static BluetoothDevice GetBluetoothDevice(AirPlayDevice dev,int mainFormCount=1)
        {
            // mainFormCount defaults to 1, so a one-argument call with an AirPlayDevice selects
            // this overload with that value.
            return null;
        }



        /// <summary>
        /// 根据设备个数获取十六进制的蓝牙MAC
        /// </summary>
        /// <param name="hexMac"></param>
        /// <returns>修改16进制，如：DC0E73168361</returns>
        private static string GetBluetoothHexMac(string hexMac)
        {
            // The string-returning overload takes one argument and the void overload takes two, so
            // argument count alone selects between them.
            return null;
        }

        /// <summary>
        /// 通过 Udid 获取新的Mac
        /// </summary>
        /// <param name="mac"></param>
        /// <param name="deviceIndex"></param>
        private static void GetBluetoothHexMac(string mac, string deviceIndex)
        {
        }

        /// <summary>
        /// 检查蓝牙组件
        /// </summary>
        /// <param name="callback"></param>
        public static void CheckBluetoothSupport(EventHandler callback=null)
        {
        }

        /// <summary>
        /// The single object parameter matches both TimerCallback and ParameterizedThreadStart, so
        /// this method can be passed to either as a method group.
        /// </summary>
        private static void thDisconnectTimeoutEvent(object o)
        {
        }

        public static bool IsSupportBLE()
        {
            return true;
        }
    }
}
