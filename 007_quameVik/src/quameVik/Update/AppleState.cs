/*
 * Defines two event-argument types: one carries a single log string, and the other carries an
 * Apple ID and password together with a download result and an action.
 */
using System;
using quameVik.CoreFoundation;

namespace quameVik.Update
{
    public class AppleLog : EventArgs
    {
        public string Log = string.Empty;

        public AppleLog(string log)
        {
            Log = log;
        }
    }
    public class AppleState : EventArgs
    {
        /// <summary>
        /// Defaults to Succeed, but the constructor always replaces it with the state it is given.
        /// </summary>
        public SoftDownloadErrorState Result = SoftDownloadErrorState.Succeed;
        public string AppleID = string.Empty;
        public string ApplePwd = string.Empty;
        public AppleAction Action;
        public AppleState(string appleID, string applePwd, SoftDownloadErrorState state, AppleAction act)
        {
            AppleID = appleID;
            ApplePwd = applePwd;
            Result = state;
            Action = act;
        }
    }
}
