/*
 * Declares two EventArgs payloads and one plain data holder: one reports a boolean outcome, one
 * carries a list of processes with a flag for killing them, and one bundles device identity fields
 * with screen width, height and rotation.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using quameVik.CoreFoundation;
using quameVik.Android;

namespace quameVik.CoreModule
{
    public class InstallDriverArg : EventArgs
    {
        public bool Result { get; set; }

        [MethodImpl(MethodImplOptions.NoInlining)]
        public InstallDriverArg()
        {
             
        }
    }
    public class AdbEventArgs : EventArgs
    {
        /// <summary>
        /// Public field that the constructor leaves null, so handlers need a null check before
        /// iterating it.
        /// </summary>
        public List<Process> ListProcess;
        public bool KillProcess;

        public AdbEventArgs()
        {
        }
    }
    public class AndroidDeviceInfo
    {
        public string deviceName;
        public string PRODUCT;
        public string ID;
        public int SDK_INT;
        public string Language;
        public string BRAND;
        public string FINGERPRINT;
        public string MANUFACTURER;
        public int width;
        public int height;
        public int rotation;

        public AndroidDeviceInfo()
        {
        }

    }
}
