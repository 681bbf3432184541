/*
 * Holds a backup password exchange as event data: the password text, a cancel flag and a
 * wrong-password flag, each started empty or false by the constructor.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    [ComVisible(true)]
    public class BackupPwdArgs : EventArgs
    {
        public string Password;
        public bool IsCancel;
        public bool IsPwdError;
        [MethodImpl(MethodImplOptions.NoInlining)]
        public BackupPwdArgs()
        {
            this.Password = string.Empty;
            this.IsCancel = false;
            this.IsPwdError = false;
        }
    }
}
