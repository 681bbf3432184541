using System.Linq;
using System.Windows.Forms;

namespace BTPhone
{
    /// <summary>
    /// What the live-update forms (part 003) ask of the tray form: the running instance, a tray
    /// balloon and the download progress in the tray icon's text.
    /// </summary>
    public partial class ProcForm
    {
        /// <summary>
        /// The running tray form (the open ProcForm); null when none is open.
        /// </summary>
        public static ProcForm Instance()
        {
            return Application.OpenForms.OfType<ProcForm>().FirstOrDefault();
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
