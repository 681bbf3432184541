/*
 * Looks up a target device by its share code and records the outcome on it. On a match, call_type
 * becomes SUCCESS; if the code is not yet in the history, the device is also put first in the
 * history and added to DeviceList.DevList.
 */
using System;
using System.Linq;
using quameVik.CoreFoundation;

namespace quameVik.Android
{
    public partial class ServerAPI
    {
        /// <summary>根据分享码连接设备
        /// </summary>
        public static Boolean TurnServer2(skDevice devTarget)
        {
            // Returns true for a match and also for an unknown code, which gets call_type
            // INVALID_SHARECODE. Returns false only for other server replies or an exception.
            Boolean flag = true;
            try
            {
                ServerArgs srvArgsShare = Http.ShareCodeMatch(devTarget.code);
                if (srvArgsShare.Code == ResponseStatus.SUCCESS)
                {
                    devTarget.call_type = ResponseStatus.SUCCESS;
                    if (MySetting.HistroyDevices.FirstOrDefault(r => r.Code == devTarget.code) == null)
                    {
                        MySetting.HistroyDevices.Insert(0, new MySetting.HistroyDevice { Code = devTarget.code, Name = devTarget.name });
                        Android.DeviceList.DLLAdd(Android.DeviceList.DevList, devTarget);
                    }
                }
                else if (srvArgsShare.Code == ResponseStatus.QUERY_NONE)
                {
                    devTarget.call_type = ResponseStatus.INVALID_SHARECODE;
                }
                else
                {
                    flag = false;
                }
            }
            catch (Exception ex)
            {
                Common.LogException(ex);
                flag = false;
            }
            return flag;
        }
    }
}
