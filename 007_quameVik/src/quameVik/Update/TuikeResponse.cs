/*
 * Response data holder with public fields only: a numeric type, sku, version and item strings,
 * three URLs, an account ID, a dsid and a device family.
 */
using System;
using quameVik.CoreFoundation;
using quameVik.Device;
using System.ServiceProcess;
using System.Windows.Forms;
using quameVik.Components;
using System.Security.Cryptography;
using System.Management;

namespace quameVik.Update 
{
    public class TuikeResponse
    {
        /// <summary>
        /// This field has no initializer, so it starts at zero.
        /// </summary>
        public int Type;
        public string Sku = string.Empty;
        public string Version = string.Empty;
        public string AppleID = string.Empty;
        public string UrlIPA = string.Empty;
        public string UrlPlist = string.Empty;
        public string UrlSCInfo = string.Empty;
        public string ItemId = string.Empty;
        /// <summary>
        /// This field is iPhone unless a caller assigns another family.
        /// </summary>
        public UIDeviceFamily ProductType = UIDeviceFamily.iPhone;
        public string Dsid = string.Empty;
    }
}
