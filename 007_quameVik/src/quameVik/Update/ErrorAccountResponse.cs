/*
 * Plain data holder with only public fields and no logic, grouping an account's ID and password
 * with a row number, an insert time, and item, version and URL values.
 */
using System;
using quameVik.Components;
using quameVik.CoreFoundation;
using quameVik.Device;
using System.Windows.Forms;

namespace quameVik.Update 
{
    public class ErrorAccountResponse 
    {
        public int RowID;
        public DateTime InsertTime;
        public string AppleID;
        public string ApplePwd;
        public string UrlSCInfo;
        public string Dsid;
        public string ItemId;
        public string Version;
        public string UrlPlist;
        public string UrlIPA;
    }
}
