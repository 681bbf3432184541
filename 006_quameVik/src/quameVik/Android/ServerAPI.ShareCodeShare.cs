/*
 * Passes the share code to Http.ShareCodeShare and returns that server reply unchanged.
 */
using quameVik.CoreFoundation;
using System;

namespace quameVik.Android
{
    public partial class ServerAPI
    {
        /// <summary>分享码-把本机分享出去 
        /// </summary>
        /// <param name="strCode">分享码</param>
        public static ServerArgs<skDevice> ShareCodeShare(String strCode)
        {
            return Http.ShareCodeShare(strCode);
        }
    }
}
