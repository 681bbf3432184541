using System.Threading;
using System.Windows.Forms;
using quameVik.CoreReses;

namespace BTPhone
{
    /// <summary>
    /// The host's read-me window; the live-update form (part 003) asks it to reload the skin when
    /// another window sends "ReloadSkin".
    /// </summary>
    public class ReadMeForm : Form
    {
        /// <summary>
        /// Reloads the skin images (Skin\Skin.Setting and its folder) on a background thread.
        /// </summary>
        public static void ReloadSkinThread()
        {
            Thread thread = new Thread(() => Skin.Instance().GetSkin(true));
            thread.IsBackground = true;
            thread.Start();
        }
    }
}
