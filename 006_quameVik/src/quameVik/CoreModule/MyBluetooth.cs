/*
 * Holds process-wide Bluetooth state in static fields: two device dictionaries keyed by string, a
 * support flag read from a marker file, a helper data path, and callback delegates. The static
 * constructor runs on first use of any member. It checks for the marker file, builds the helper
 * path in the temp folder, then starts a background MTA thread running OnBluetooth. As shown, the
 * public queries return fixed values (true or null), while the service, add/remove and event
 * members do nothing.
 */
#region Using directives
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Security.Cryptography;
using System.Runtime.CompilerServices;

using quameVik.CoreFoundation;
using quameVik.CoreUtility;

#endregion
namespace quameVik.CoreModule
{
    public class MyBluetooth
    {
        /// <summary>
        /// The public ConnectChanged accessors never add to or remove from this handler.
        /// </summary>
        private static System.EventHandler<BluetoothDevice> EvConnectChanged;

        private static volatile bool blnBluetoothSupport = false;


        /// <summary>
        /// 外部设置，加载时设置
        /// true 优先使用蓝牙，等待
        /// false 使用其它设备
        /// </summary>
        private static volatile bool flagCheckedBluetoothSupport = false;


        /// <summary>
        /// The IsUsePlusCoordinatesOnIOS16 getter does not read this flag; it returns true
        /// regardless.
        /// </summary>
        private static volatile bool _blnFlagIsUsePlusCoordinatesOnIOS16 = false;
        public static bool IsUsePlusCoordinatesOnIOS16
        {
            get
            {
                return true;
            }
        }


        private static DIH_PrintCallback_Delegate cbPrintCallback ;

        private static DIH_ConnectChangedCallback_Delegate cbConnectChangedCallback ;


        /// <summary>
        /// 防止截留误判
        /// </summary>
        private static Thread thBluetooth = null;


        private static object objKeyDictIDlst1  = new object();

        /// <summary>
        /// ios 用
        /// </summary>
        private static Dictionary<string, BluetoothDevice> dictBluetooth = new Dictionary<string, BluetoothDevice>();

        /// <summary>
        /// android 用
        /// </summary>
        private static Dictionary<string, BluetoothDevice> dictBluetoothForDevice = new Dictionary<string, BluetoothDevice>();


        /// <summary>
        /// Empty until the static constructor sets it to a file path under the temp folder.
        /// </summary>
        private static string PathHelper = string.Empty;


        /// <summary>
        /// Set only once, in the static constructor, so a marker file that appears later is not
        /// seen in the same process.
        /// </summary>
        private static bool supprotDll = false;

        /// <summary>
        /// Both accessors are empty, so subscribing or unsubscribing has no effect and handlers are
        /// never called.
        /// </summary>
        public static event EventHandler<BluetoothDevice> ConnectChanged
        {
            add
            {
            }
            remove
            {
            }
        }

        /// <summary>
        /// The getter always yields true, and the setter discards the assigned value.
        /// </summary>
        private static bool BluetoothSupported
        {
            get
            {
                return true;
            }
            set
            {
            }
        }

        /// <summary>
        /// 接口必须依赖蓝牙支持包
        /// </summary>
        public static string PathBluetoothSupport
        {
            get
            {
                return null;
            }
        }

        public static Dictionary<string, BluetoothDevice> DictDevice
        {
            get
            {
                // Returns null rather than either dictionary, so callers that enumerate it must
                // check for null first.
                return null;

            }
        }


        /// <summary>
        /// 静态构造
        /// </summary>
        static MyBluetooth()
        {
            // File.Exists returns false, without throwing, when the file is missing or the path
            // cannot be checked.
            supprotDll = File.Exists(Path.Combine(Folder.AppFolder, "_Bluetooth_Support_.sys"));

            PathHelper = Path.Combine(Folder.TempFolder, "h-sa.data");
            Thread th = new Thread(OnBluetooth);
            // The apartment must be set before Start, because SetApartmentState throws once the
            // thread has started.
            th.SetApartmentState(ApartmentState.MTA);
            // As a background thread it does not keep the process alive when foreground threads
            // end.
            th.IsBackground = true;
            th.Start();

        }

        /// <summary>
        /// MTAThreadAttribute only affects an application entry point. This thread's apartment
        /// comes from SetApartmentState in the static constructor.
        /// </summary>
        [MTAThread]
        static void OnBluetooth()
        {

        }

        static BluetoothDevice getBluetoothDevice(string realID)
        {

            return null;

        }

        /// <summary>
        /// 基于 androidDevice.ID 非 DeviceUser.ID
        /// </summary>
        /// <param name="airplayDevice"></param>
        /// <param name="raiseEvent"></param>
        /// <returns></returns>
        public static BluetoothDevice AddDeviceForAndroid(AirPlayDevice airplayDevice, bool raiseEvent = true)
        {


            // Returns null for any device, whether raiseEvent is true or false.
            return null;

        }

        /// <summary>
        /// 基于 realID
        /// </summary>
        /// <param name="deviceID"></param>
        public static void RemoveDeviceForAndroid(string deviceID)
        {


        }


        /// <summary>
        /// 
        /// </summary>
        /// <param name="text1"></param>
        /// <param name="hr"></param>
        /// <param name="prt"></param>
        private static void Callback_PrintCallback(string text1, int hr, IntPtr prt)
        {



        }

        /// <summary>
        /// 系统连接状态事件
        /// </summary>
        /// <param name="connectState"></param>
        /// <param name="devInfo"></param>
        /// <param name="recv_act_data_len"></param>
        /// <param name="user_data"></param>
        private static void Callback_ConnectChanged(uint connectState, string devInfo, int recv_act_data_len, IntPtr user_data)
        {


        }

        private static void OnConnectChanged(object sender, BluetoothDevice e)
        {

        }

        public static bool StartService()
        {
            return true;
           
        }

        public static bool StartService(ref string errMsg)
        {
            // Leaves errMsg unchanged and reports success.
            return true;


        }

        public static void StopService()
        {



        }

        public static BluetoothDevice GetBluetoothDevice(string deviceName, string bluetoothMacAddress)
        {

            return null;

        }


        public static BluetoothDevice GetBluetoothDevice(AirPlayDevice dev, int mainFormCount = 1)
        {





            // Returns null whatever device or mainFormCount is passed.
            return null;

        }

        private static string InternalLocateAppleDeviceRealID(string iOSDeviceID)
        {


            return null;
        }

        private static void WriteUTF8(string strText, string strParams)
        {

        }

        public static void CheckBluetoothSupport(EventHandler callback = null)
        {


            // Returns at once, so the optional callback is never invoked.
            return;
        }

        private static void DoCheckBluetoothSupport(object objValue)
        {

        }

        /// <summary>
        /// 快速判断，不进行内置生成验证
        /// </summary>
        /// <returns></returns>
        public static bool IsSupportBLE()
        {
            // Returns true without checking any adapter or support file.
            return true;
            

        }

    }
}
