using System.Windows.Forms;

namespace quameVik.CoreFoundation
{
    public partial class Common
    {
        /// <summary>
        /// Sends text to the window titled target (BTPhone's Program.Main signals its running copy
        /// with it).
        /// </summary>
        public static void DoSendMessage(Form owner, string target, string text)
        {
        }
    }
}
