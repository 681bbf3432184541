using System;
using System.Windows.Forms;

namespace BTPhone
{
    /// <summary>
    /// What the live-update forms (part 003) ask of the tray form: the running instance, a tray
    /// balloon and the download progress in the tray icon's text.
    /// </summary>
    public partial class ProcForm
    {
        private static ProcForm mInstance;

        /// <summary>
        /// The running tray form: the last ProcForm whose window was made and that is not yet
        /// disposed; null when there is none.
        /// </summary>
        public static ProcForm Instance()
        {
            return mInstance != null && !mInstance.IsDisposed ? mInstance : null;
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            mInstance = this;
        }

        /// <summary>
        /// Shows the text in a balloon of the tray icon for the given seconds; with blnInfo the
        /// balloon carries the info icon.
        /// </summary>
        public void ShowTip(string text, int seconds, bool blnInfo)
        {
            NotifyIcon.ShowBalloonTip(seconds * 1000, Text, text, blnInfo ? ToolTipIcon.Info : ToolTipIcon.None);
        }

        /// <summary>
        /// Shows the progress text as the tray icon's text (cut to the 63 characters it holds).
        /// </summary>
        public void SetDownloadProgress(string text)
        {
            NotifyIcon.Text = text.Length > 63 ? text.Substring(0, 63) : text;
        }
    }
}
