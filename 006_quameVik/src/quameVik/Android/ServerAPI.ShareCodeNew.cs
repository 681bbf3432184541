using quameVik.CoreFoundation;

namespace quameVik.Android
{
    public partial class ServerAPI
    {
        /// <summary>分享码-新建
        /// </summary>
        public static skDevice ShareCodeNew()
        {

            // Keeps drawing new codes until the server accepts one, with no attempt limit; a
            // server that always refuses blocks this call forever.
            while (true)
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
        }
    }
}
