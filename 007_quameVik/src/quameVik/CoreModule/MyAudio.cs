/*
 * Sets up a static audio-side service around DllHelper. The static constructor runs once, before
 * the class is first used. It wraps two handler methods in delegates, registers them through
 * DllHelper and records success in isInit. A failure is logged twice through Common: once as an
 * exception and once as a flagged log entry.
 */
using quameVik.CoreFoundation;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;

namespace quameVik.CoreModule
{
    public class MyAudio
    {
        public static event EventHandler<BluetoothDevice> ConnectChanged;

        static bool isInit = false;
        static bool isDoInit = false;
        /// <summary>
        /// The delegates handed to DllHelper are kept in static fields so they stay referenced
        /// while the type is loaded, instead of becoming collectable once the constructor returns.
        /// </summary>
        static DIH_PrintCallback_Delegate printCallback;
        static DIH_ConnectChangedCallback_Delegate statusChangedCallback;
        static Dictionary<string, BluetoothDevice> data = new Dictionary<string, BluetoothDevice>();

        public static Dictionary<string, BluetoothDevice> DictDevice
        {
            get
            {
                return null;
            }
        }

        static MyAudio()
        {

            isInit = false;
            isDoInit = false;
            data = new Dictionary<string, BluetoothDevice>();
            try
            {
                printCallback = new DIH_PrintCallback_Delegate(printCallback_OnCallback);
                statusChangedCallback = new DIH_ConnectChangedCallback_Delegate(StatusChangedCallback_OnCallback);
                DllHelper.PB_PrintCallback(printCallback, IntPtr.Zero);
                DllHelper.PB_StatusChangedCallback(statusChangedCallback, IntPtr.Zero);
                // Reached only when both registrations above return without throwing. If either
                // one throws, the catch logs the error and returns, and isInit stays false.
                isInit = true;
            }
            catch (Exception exp)
            {
                Common.LogException(exp.ToString(), "Bluetooth init failed");
                Common.Log(exp.ToString(), "Bluetooth Init", true);
                return;
            }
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
            // errMsg starts empty, and whatever the overload writes back to it is dropped, so
            // callers of this form see only the boolean.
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


    }
}
