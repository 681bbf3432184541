using System.Drawing;
using System.Windows.Forms;

namespace BTPhone
{
    partial class frmScreenToolBar
    {
        /// <summary>
        /// The toolbar's controls: the drag handle (btnToolbar) on the left, then the buttons;
        /// the microphone and voice buttons switch their state through MicrophoneStatusHandle and
        /// VoiceStatusHandle.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlToolbar = new quameVik.CoreModule.skPanel();
            this.btnToolbar = new quameVik.CoreModule.skButton();
            this.pnlButtons = new quameVik.CoreModule.skPanel();
            this.btnBaidu = new quameVik.CoreModule.skButton();
            this.btnTouBing = new quameVik.CoreModule.skButton();
            this.btnMicrophone = new quameVik.CoreModule.skButton();
            this.btnVoice = new quameVik.CoreModule.skButton();
            this.btnScreenShot = new quameVik.CoreModule.skButton();
            this.btnHome = new quameVik.CoreModule.skButton();
            this.btnMore = new quameVik.CoreModule.skButton();
            this.tmrRefresh = new System.Windows.Forms.Timer(this.components);
            this.pnlToolbar.SuspendLayout();
            this.pnlButtons.SuspendLayout();
            this.SuspendLayout();
            //
            // pnlToolbar, btnToolbar: the drag handle
            //
            this.btnToolbar.Name = "btnToolbar";
            this.btnToolbar.Dock = DockStyle.Fill;
            this.btnToolbar.MouseDown += new MouseEventHandler(this.btnToolbar_MouseDown);
            this.btnToolbar.MouseMove += new MouseEventHandler(this.btnToolbar_MouseMove);
            this.btnToolbar.MouseUp += new MouseEventHandler(this.btnToolbar_MouseUp);
            this.pnlToolbar.Name = "pnlToolbar";
            this.pnlToolbar.Dock = DockStyle.Left;
            this.pnlToolbar.Width = 16;
            this.pnlToolbar.Controls.Add(this.btnToolbar);
            //
            // pnlButtons
            //
            this.pnlButtons.Name = "pnlButtons";
            this.pnlButtons.Dock = DockStyle.Fill;
            Control[] buttons = { this.btnBaidu, this.btnTouBing, this.btnMicrophone, this.btnVoice, this.btnScreenShot, this.btnHome, this.btnMore };
            string[] names = { "btnBaidu", "btnTouBing", "btnMicrophone", "btnVoice", "btnScreenShot", "btnHome", "btnMore" };
            for (int i = 0; i < buttons.Length; i++)
            {
                buttons[i].Name = names[i];
                buttons[i].Bounds = new Rectangle(i * 32, 0, 32, 32);
                this.pnlButtons.Controls.Add(buttons[i]);
            }
            this.btnBaidu.Click += new System.EventHandler(this.btnBaiDu_Click);
            this.btnTouBing.Click += new System.EventHandler(this.btnTouBing_Click);
            this.btnMicrophone.Click += (sender, e) => this.MicrophoneStatusHandle(!this.btnMicrophone.Checked);
            this.btnVoice.Click += (sender, e) => this.VoiceStatusHandle(!this.btnVoice.Checked);
            //
            // frmScreenToolBar
            //
            this.ClientSize = new Size(16 + 7 * 32, 32);
            this.Controls.Add(this.pnlButtons);
            this.Controls.Add(this.pnlToolbar);
            this.FormBorderStyle = FormBorderStyle.None;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.Manual;
            this.Name = "frmScreenToolBar";
            this.pnlToolbar.ResumeLayout(false);
            this.pnlButtons.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
