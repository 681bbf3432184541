/*
 * A floating, topmost toolbar that ShowBar and HideBar toggle through the _show flag, so repeated
 * calls in the same direction do nothing. The microphone and voice handlers keep their button's
 * checked state in step with a given value and raise ScreenEventCallBack with a pause or resume
 * operation only when the state actually changes and needSend is true. Mouse handlers on
 * btnToolbar drag the window by keeping the cursor's offset captured on mouse down, and
 * PlayRefresh pins it near the top-right of MainForm. The two browser buttons hide the bar, show
 * the other buttons again and open a frmBrowser window.
 */
using quameVik.CoreFoundation;
using System;
using System.Drawing;
using System.Windows.Forms;

namespace BTPhone
{
    public partial class frmScreenToolBar : quameVik.CoreModule.skFormBase
    {
        /// <summary>
        /// Raised only by the microphone and voice handlers, each of which checks it for null
        /// first.
        /// </summary>
        public event Action<ScreenOperate> ScreenEventCallBack;

        #region 私有变量

        /// <summary>
        /// Gates dragging; cleared on mouse up and in HideBar so a hidden bar cannot continue a
        /// drag.
        /// </summary>
        private bool _isMouseDown = false;

        /// <summary>
        /// Offset of the cursor from the window's top-left corner in screen coordinates, set on
        /// mouse down.
        /// </summary>
        private System.Drawing.Point _position = new System.Drawing.Point();

        int _top = 0; // 定义与主窗体间距高度
        bool _static = false; // 窗口是否显示之前标志
        bool _show = false; // 窗口是否显示
        bool _isPlayHide = false; // 手机全屏
        Size _oldSize;

        private LanguageInterface _language = null;
        /// <summary>
        /// Instance returns this field.
        /// </summary>
        private static frmScreenToolBar frmShow = null;

        private System.ComponentModel.IContainer components;
        private quameVik.CoreModule.skPanel pnlButtons;
        private quameVik.CoreModule.skButton btnBaidu;
        private quameVik.CoreModule.skButton btnTouBing;
        private quameVik.CoreModule.skButton btnMicrophone;
        private quameVik.CoreModule.skButton btnVoice;
        private quameVik.CoreModule.skButton btnScreenShot;
        private quameVik.CoreModule.skButton btnHome;
        private quameVik.CoreModule.skButton btnMore;
        private quameVik.CoreModule.skPanel pnlToolbar;
        private quameVik.CoreModule.skButton btnToolbar;
        private System.Windows.Forms.Timer tmrRefresh;

        #endregion

        #region 构造函数

        private LanguageInterface Language
        {
            get
            {
                return this._language;
            }
            set
            {
                this._language = value;
            }
        }

        public static frmScreenToolBar Instance
        {
            get
            {
                return frmShow;
            }
        }

        /// <summary>
        /// 初始化窗体
        /// </summary>
        public frmScreenToolBar()
        {
            InitializeComponent();
        }

        #endregion

        #region 方法

        void OnReToolBar(object sender, EventArgs e)
        {
            this.ShowBar();
        }

        private void InitControlText()
        {

        }

        /// <summary>
        /// Does nothing if already shown; otherwise shows the bar, keeps it above other windows and
        /// records it as shown.
        /// </summary>
        public void ShowBar()
        {
            if (this._show)
                return;

            LogPhone.WriteLine("Show" + this.Location.X + "  " + this.Location.Y);
            this.Show();
            this.TopMost = true;
            this._show = true;
        }
        #endregion

        #region 按钮事件

        /// <summary>
        /// Passes true to frmBrowser, while btnTouBing_Click passes false; both hide the bar first.
        /// </summary>
        private void btnBaiDu_Click(object sender, EventArgs e)
        {
            HideBar();
            this.ControlVisible(true);
            frmBrowser win = new frmBrowser(true);
            win.Show();
        }

        private void btnTouBing_Click(object sender, EventArgs e)
        {
            HideBar();
            this.ControlVisible(true);
            frmBrowser win = new frmBrowser(false);
            win.Show();
        }

        /// <summary>
        /// With Checked false and isOpen true the button is checked and ResumeMicrophone is sent;
        /// an equal value does nothing, and needSend false updates the button without raising the
        /// callback.
        /// </summary>
        public void MicrophoneStatusHandle(bool isOpen, bool needSend = true)
        {
            if (this.btnMicrophone.Checked != isOpen)
            {
                this.btnMicrophone.Checked = isOpen;
                if (needSend)
                {
                    if (isOpen)
                    {
                        if (this.ScreenEventCallBack != null)
                            this.ScreenEventCallBack(ScreenOperate.ResumeMicrophone);
                    }
                    else
                    {
                        if (this.ScreenEventCallBack != null)
                            this.ScreenEventCallBack(ScreenOperate.PauseMicrophone);
                    }
                }
            }
        }

        public void VoiceStatusHandle(bool isOpen, bool needSend = true)
        {
            if (this.btnVoice.Checked != isOpen)
            {
                this.btnVoice.Checked = isOpen;
                if (needSend)
                {
                    if (isOpen)
                    {
                        if (this.ScreenEventCallBack != null)
                            this.ScreenEventCallBack(ScreenOperate.ResumeAudio);
                    }
                    else
                    {
                        if (this.ScreenEventCallBack != null)
                            this.ScreenEventCallBack(ScreenOperate.PauseAudio);
                    }
                }
            }
        }

        /// <summary>
        /// A bar past the right edge is pulled in: on a 1920-pixel-wide screen with a 300-pixel
        /// bar, left 1700 becomes 1610, while the vertical position stays unchanged.
        /// </summary>
        public void HideBar()
        {
            if (!this._show)
                return;
            LogPhone.WriteLine("HIDE");
            this._isMouseDown = false;
            int left = this.Location.X;
            if (left > Screen.PrimaryScreen.Bounds.Width - this.Width)
                left = Screen.PrimaryScreen.Bounds.Width - this.Width - 10;
            this.Location = new Point(left, this.Location.Y);
            this.Hide();
            this._show = false;
        }

        public void InitLocation()
        {
        }
        #endregion

        #region 事件处理

        private void btnToolbar_MouseDown(object sender, MouseEventArgs e)
        {
            this._isMouseDown = true;
            // Converts the press to screen coordinates, then subtracts the window location to get
            // the grab offset.
            this._position = this.PointToScreen(e.Location);
            this._position = new Point(this._position.X - this.Location.X, this._position.Y - this.Location.Y);
        }

        private void btnToolbar_MouseMove(object sender, MouseEventArgs e)
        {
            if (!this._isMouseDown) return;

            Point location = this.PointToScreen(e.Location);
            // Moves are ignored once the cursor passes the working area's width or height; only
            // the right and bottom are checked.
            if (Screen.PrimaryScreen.WorkingArea.Width < location.X || Screen.PrimaryScreen.WorkingArea.Height < location.Y)
            {
                return;
            }
            this.Location = new Point(location.X - this._position.X, location.Y - this._position.Y);
        }

        private void btnToolbar_MouseUp(object sender, MouseEventArgs e)
        {
            this._isMouseDown = false;
        }

        #endregion

        /// <summary>
        /// With MainForm at (100, 50), 1000 wide, and a 300-wide bar, X is 100 + 1000 - 300 - 15 =
        /// 785 and Y is 50 + Mac.HEADER_HEIGHT + 4.
        /// </summary>
        private void PlayRefresh()
        {
            Point location = new Point(MainForm.Instance.Location.X + MainForm.Instance.Width - this.Size.Width - 15,
                MainForm.Instance.Location.Y + Mac.HEADER_HEIGHT + 4);

            this.Location = location;
        }

        #region visable

        /// <summary>
        /// Toggles six buttons; btnTouBing and btnToolbar are left as they are.
        /// </summary>
        public void ControlVisible(bool visible)
        {
            this.btnMicrophone.Visible = visible;
            this.btnMore.Visible = visible;
            this.btnHome.Visible = visible;
            this.btnScreenShot.Visible = visible;
            this.btnVoice.Visible = visible;
            this.btnBaidu.Visible = visible;
        }

        #endregion

        #region Dispose

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (this.components != null)
                {
                    this.components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #endregion
    }
}
