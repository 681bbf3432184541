using System;

namespace quameVik.CoreModule
{
    /// <summary>
    /// A phone known to the cast service (AirPlay, USB or Android).
    /// </summary>
    public class AirPlayDevice
    {
        public string ModelName;
        public string Manufacturer;
        public string Name;
    }

    /// <summary>
    /// A phone paired over Bluetooth HID.
    /// </summary>
    public class BluetoothDevice
    {
    }

    public delegate void DIH_PrintCallback_Delegate(string msg, int pValue, IntPtr pData);

    public delegate void DIH_ConnectChangedCallback_Delegate(uint nType, string pName, int nLength, IntPtr pData);

    public enum scState
    {
        None,
        Running,
        Stopped
    }

    public enum scRepeatType
    {
        None,
        Minute,
        Hour,
        Day,
        Week,
        Month
    }

    public enum scRepeatMonth
    {
        None
    }

    public enum scActionType
    {
        None
    }

    public enum EventAction
    {
        None
    }

    public enum EventControl
    {
        None
    }

    public enum EventButton
    {
        None
    }

    public enum EventTouch
    {
        None
    }

    public enum EventKeyboard
    {
        None
    }

    public enum KeyCode
    {
        None
    }

    public class AndroidKeyCode
    {
    }

    /// <summary>
    /// The paid functions that the free trial covers.
    /// </summary>
    public enum FunctionType
    {
        iOSUsbCast,
        AndroidUsbCast,
        AndroidUsbControl
    }

    public enum UserOpetateState
    {
        None
    }

    public class LoginArgs : EventArgs
    {
    }

    public class FunctionDetail
    {
    }

    /// <summary>
    /// 006's run type (not the foundation's quameVik.CoreFoundation.RunType).
    /// </summary>
    public enum RunType
    {
        Dev2,
        Test3,
        Formal,
        User,
        EXP
    }

    public enum skActionGroup
    {
        action_main,
        action_phone
    }

    public enum skActionType
    {
        count
    }

    public enum skActionKey
    {
        None
    }

    public enum AType
    {
        Key,
        Value
    }
}
