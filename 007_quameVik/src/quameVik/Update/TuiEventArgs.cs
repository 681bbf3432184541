/*
 * Event data carrying a state, a file path, an error message and a user-install flag.
 */
using System;

namespace quameVik.Update
{
    public class TuiEventArgs : EventArgs
    {
        public TuiState State;
        public string FilePath = string.Empty;
        public string ErrorMessage = "";
        public bool UserInstall;
    }
}
