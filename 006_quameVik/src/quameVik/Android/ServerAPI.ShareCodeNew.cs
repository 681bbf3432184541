using quameVik.CoreFoundation;

namespace quameVik.Android
{
    public partial class ServerAPI
    {
        /// <summary>分享码-新建
        /// </summary>
        public static skDevice ShareCodeNew()
        {

            // Draws new codes until the server accepts one, at most 10 times; null when none was
            // accepted, so an unreachable or refusing server does not block the caller.
            for (int i = 0; i < 10; i++)
            {
                // dev2 is the same object as LocalDevice, so the accepted code is left in
                // LocalDevice.code.
                skDevice dev2 = LocalDevice;
                if (RunType == RunType.Test3)
                { dev2.code = CreateCode2(); }
                else
                { dev2.code = CreateCode(); }
                ServerArgs<skDevice> sargs = Http.ShareCodeNew(dev2, true);
                if (sargs.Code == ResponseStatus.SUCCESS)
                {
                    return dev2;
                }
            }
            return null;
        }
    }
}
