using System.Drawing;
using System.Windows.Forms;

namespace iWechatAssistant
{
    /// <summary>
    /// The program's main window, opened by Program.Main.
    /// </summary>
    public class MainForm : Form
    {
        public MainForm()
        {
            this.Text = Application.ProductName;
            this.ClientSize = new Size(960, 640);
            this.StartPosition = FormStartPosition.CenterScreen;
        }
    }
}
