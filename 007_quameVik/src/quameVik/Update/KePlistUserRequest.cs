/*
 * Request data holder that pairs device identifiers with item, account and version strings and a
 * plist payload.
 */
using System;

namespace quameVik.Update
{
    public class KePlistUserRequest
    {
        public string SerialNumber = string.Empty;
        public string MacAddress = string.Empty;
        public string ItemId = string.Empty;
        public string Sku = string.Empty;
        public string AppleID = string.Empty;
        public string Dsid = string.Empty;
        public string Version = string.Empty;
        /// <summary>
        /// This field has no initializer, unlike the others, so it starts as null.
        /// </summary>
        public string Base64Plist;
    }
}
