/*
 * Runs a Windows Forms program that allows one running copy per executable path and sits in the
 * system tray. Main calls CheckRunningInstance, which tries to bind a loopback TCP port made from
 * the executable path. If the bind fails, Main sends a message through DoSendMessage and returns.
 * If it succeeds, the listener is kept in Program.InstanceListener and Application.Run starts
 * ProcForm. ProcForm builds a tray icon with a context menu, keeps the icon in a static field, and
 * hides itself when first shown while a MainForm opens. ExitApp uses the static icon and the
 * stored listener to take down the tray entry and free the port before the program exits or
 * restarts.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using quameVik.Android;
using quameVik.CoreModule;
using BTPhone.zControl;

namespace BTPhone
{
    public class frmSetting : frmBase
    {
        private List<string> mItemList;
        private List<Control> mControlList;
        private List<Control> mOtherControlList;
        private string mSelectedValue;
        private int mSelectedIndex;
        private IContainer components;
        private skPanel pnlGeneral;
        private skRadioButton rbOption1;
        private skRadioButton rbOption2;
        private skRadioButton rbOption3;
        private skRadioButton rbOption4;
        private skRadioButton rbOption5;
        private Label lblTitle1;
        private skRadioButton rbOption6;
        private skRadioButton rbOption7;
        private skCheckBox chkOption1;
        private Label lblTitle2;
        private Label lblTitle3;
        private skProgressBar progressBar;
        private Label lblTitle4;
        private skPanel pnlSection2;
        private Label lblTitle5;
        private Label lblTitle6;
        private Label lblTitle7;
        private Label lblTitle8;
        private Label lblTitle9;
        private skPictureBox picture;
        private skPanel pnlSection3;
        private Label lblTitle10;
        private skRadioButton rbOption8;
        private skRadioButton rbOption9;
        private skCheckBox chkOption2;
        private skCheckBox chkOption3;
        private skPanel pnlSection4;
        private Label lblTitle11;
        private skPanel pnlSection5;
        private Label lblTitle12;
        private skTextBox txtInput1;
        private skButton btnAction1;
        private skButton btnAction2;
        private Label lblTitle13;
        private skButton btnAction3;
        private skButton btnAction4;
        private skButton btnAction5;
        private skRadioButton rbOption10;
        private skPanel pnlSection6;
        private Label lblTitle14;
        private Label lblTitle15;
        private skCheckBox chkOption4;
        private skButton btnAction6;
        private Label lblTitle16;
        private ComboBox cboOption;
        private skButton btnAction7;
        private skButton btnAction8;
        private skPanel pnlSection7;
        private skTextBox txtInput2;
        private skTextBox txtInput3;
        private skTextBox txtInput4;
        private skTextBox txtInput5;
        private skTextBox txtInput6;
        private skTextBox txtInput7;
        private skButton btnAction9;
        private skButton btnAction10;
        private Label lblTitle17;
        private skButton btnAction11;
        private skButton btnAction12;
        private skButton btnAction13;
        private skButton btnAction14;
        private skPanel pnlSection8;
        private skFlowLayoutPanel flpOptions1;
        private skRadioButton rbOption11;
        private skRadioButton rbOption12;
        private skRadioButton rbOption13;
        private skRadioButton rbOption14;
        private skFlowLayoutPanel flpOptions2;
        private skRadioButton rbOption15;
        private skRadioButton rbOption16;
        private skRadioButton rbOption17;
        private skRadioButton rbOption18;
        private skRadioButton rbOption19;
        private skRadioButton rbOption20;
        private Label lblTitle18;
        private skRadioButton rbOption21;
        private skButton btnAction15;
        private Label lblTitle19;
        private Label lblTitle20;
        private skRadioButton rbOption22;
        private skPanel pnlSection9;
        private Label lblTitle21;
        private Label lblTitle22;
        private skPanel pnlSection10;
        private skFlowLayoutPanelWithScroll flpList;
        private skPanel pnlSection11;
        private skLabel lblCaption1;
        private skLabel lblCaption2;
        private skPanel pnlSection12;
        private skPanel pnlSection13;

        public frmSetting()
        {
        }

        /// <summary>
        /// Overriding with zero gives this form a status bar height of zero, whatever frmBase would
        /// report.
        /// </summary>
        public override int skStatusBarHeight
        {
            get
            {
                return 0;
            }
        }

        private void SetupLayout()
        {
        }

        private void ShowPanel(skPanel panel)
        {
        }

        private void InitTexts()
        {
        }

        protected override void InitControls()
        {
        }

        private void LoadSettings()
        {
        }

        private void OnOptionChanged(object sender, EventArgs e)
        {
        }

        private void SetUpdating(bool value)
        {
        }

        private void RefreshState()
        {
        }

        private void ApplyControl(Control control)
        {
        }

        private void UpdateView()
        {
        }

        private void HandleClick1(object sender, EventArgs e)
        {
        }

        private void HandleClick2(object sender, EventArgs e)
        {
        }

        private void ResetState()
        {
        }

        private void HandleClick3(object sender, EventArgs e)
        {
        }

        private void HandleClick4(object sender, EventArgs e)
        {
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
        }

        private void HandleClick5(object sender, EventArgs e)
        {
        }

        private void StartTask()
        {
        }

        private void ApplyText(string text)
        {
        }

        private void HandleClick6(object sender, EventArgs e)
        {
        }

        private void ProcessState(object state)
        {
        }

        private void HandleKeyDown1(object sender, KeyEventArgs e)
        {
        }

        private void HandleKeyPress(object sender, KeyPressEventArgs e)
        {
        }

        private void HandleKeyDown2(object sender, KeyEventArgs e)
        {
        }

        private void HandleClick7(object sender, EventArgs e)
        {
        }

        private void HandleClick8(object sender, EventArgs e)
        {
        }

        private void HandleClick9(object sender, EventArgs e)
        {
        }

        public void SetUpdateTip(bool blnVisible)
        {
        }

        public void SetAboutusTip(bool showRedDot)
        {
        }

        public void SetButtonUpdateVisible()
        {
        }

        public override void LoadData(params object[] args)
        {
        }

        private void HandleClick10(object sender, EventArgs e)
        {
        }

        private void HandleClick11(object sender, EventArgs e)
        {
        }

        public void AddTrustedDeviceItem(string deviceName, string uniqueId)
        {
        }

        public void ClearTrusteDeviceItem()
        {
        }

        /// <summary>
        /// Follows the standard dispose pattern: when disposing is true, the designer container and
        /// everything registered in it are released before frmBase cleans up. When it is false
        /// (finalizer path), managed objects are left alone.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
        }
    }

    public class frmSwitchScreen : frmBase
    {
        private int mItemCount;
        private int mSelectedIndex;
        private IContainer components;
        private skButton btnOk;
        private skFlowLayoutPanelWithHScroll flpScreens;
        private skPanel pnlBottom;

        public frmSwitchScreen()
        {
        }

        protected override void InitControls()
        {
        }

        public void InitScreen(Image screenImage, bool isCheck = false)
        {
        }

        private void HandleScreenClick(object sender, EventArgs e)
        {
        }

        public void ShowView()
        {
        }

        private void HandleButtonClick(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Same pattern as the settings form. The null check lets a form whose container was never
        /// created dispose without error.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
        }
    }

    public partial class ProcForm : skForm
    {
        private static string mCurrentLangDisplayName = null;
        /// <summary>
        /// Each ProcForm constructor sets this, so it holds the icon of the most recently built
        /// tray form. ExitApp reads it so that it can hide the icon from a static context.
        /// </summary>
        private static NotifyIcon mCurrentNotifyIcon = null;
        private static DateTime mLastActionTime = DateTime.Now;
        private static bool mStateFlag1 = false;
        private static bool mStateFlag2 = false;
        private static bool mStateFlag3 = false;
        private bool mIsLoaded;
        private System.Timers.Timer mTimer;
        private skWebSocketForRS mWebSocket;
        private System.Threading.Thread mWorkerThread;
        private DateTime mLastTime;
        private IContainer components;
        public NotifyIcon NotifyIcon;
        public skContextMenuStrip cmsBottom;
        private ToolStripMenuItem tsmiItem1;
        public ToolStripMenuItem tsmiFeedback;
        private ToolStripMenuItem tsmiItem2;
        private ToolStripMenuItem tsmiItem3;
        private ToolStripMenuItem tsmiItem4;
        private ToolStripMenuItem tsmiItem5;
        private ToolStripMenuItem tsmiItem6;
        private ToolStripMenuItem tsmiItem7;
        private ToolStripMenuItem tsmiItem8;
        private ToolStripMenuItem tsmiItem9;
        private ToolStripMenuItem tsmiItem10;
        private ToolStripMenuItem tsmiItem11;
        private ToolStripMenuItem tsmiItem12;
        private ToolStripMenuItem tsmiItem13;
        private ToolStripMenuItem tsmiItem14;

        public static string CurrentLangDisplayName
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        public static NotifyIcon CurrentNotifyIcon
        {
            get
            {
                return null;
            }
        }

        public ProcForm()
        {
            // InitializeComponent must run before the static is copied, because the icon is
            // created there. In the reverse order the static would stay null, and ExitApp would
            // skip hiding the icon.
            InitializeComponent();
            mCurrentNotifyIcon = NotifyIcon;
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
        }

        /// <summary>
        /// The tray form hides itself; the program's main window is shown in its place.
        /// </summary>
        protected override void OnShown(EventArgs e)
        {
            // base.OnShown runs first so Shown subscribers see the form as shown; the form is then
            // hidden. Main passes this form to Application.Run, so the message loop lasts as long
            // as this hidden form, not MainForm. Closing MainForm therefore does not by itself end
            // the loop.
            base.OnShown(e);
            Hide();
            new MainForm().Show();
        }

        private void OnTimerElapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
        }

        private void HandleClick1(object sender, EventArgs e)
        {
        }

        private void HandleClick2(object sender, EventArgs e)
        {
        }

        private void HandleClick3(object sender, EventArgs e)
        {
        }

        private void HandleClick4(object sender, EventArgs e)
        {
        }

        private void HandleClick5(object sender, EventArgs e)
        {
        }

        private void HandleMouseEvent1(object sender, MouseEventArgs e)
        {
        }

        private void HandleMouseEvent2(object sender, MouseEventArgs e)
        {
        }

        public static bool RestartApp()
        {
            return true;
        }

        public static bool ExitApp(bool isRestart = false)
        {
            // The icon is hidden before exiting so that its tray entry is removed while the
            // process is still running. The null check covers a call made before any ProcForm was
            // built.
            if (mCurrentNotifyIcon != null)
            {
                mCurrentNotifyIcon.Visible = false;
            }
            // The running copy's socket is given up first, so that a restarted copy can take it.
            Program.InstanceListener?.Stop();
            // Application.Restart closes this copy and starts a new one from the same executable.
            // That new copy runs CheckRunningInstance against the port already released above.
            // Both branches report true.
            if (isRestart)
            {
                Application.Restart();
            }
            else
            {
                Application.Exit();
            }
            return true;
        }

        private static void HandleStaticEvent1(object sender, EventArgs e)
        {
        }

        private static void HandleStaticEvent2(object sender, EventArgs e)
        {
        }

        private static void RunPendingWork()
        {
        }

        public static void DoCreateErrorZip()
        {
        }

        private static void AppendErrorFile(string name, string content, string subFolder = "", string extension = "txt")
        {
        }

        private void StartServices()
        {
        }

        private void HandleRSEvent1(object sender, RSEvent e)
        {
        }

        private void HandleStateChanged(object sender, bool e)
        {
        }

        private void HandleRSEvent2(object sender, RSEvent e)
        {
        }

        private void HandleDeviceEvent(object sender, skDevice e)
        {
        }

        private void HandleAirPlayDeviceEvent(object sender, AirPlayDevice e)
        {
        }

        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);
        }

        private void HandleClick6(object sender, EventArgs e)
        {
        }

        private void HandleClick7(object sender, EventArgs e)
        {
        }

        private void HandleClick8(object sender, EventArgs e)
        {
        }

        private void HandleClick9(object sender, EventArgs e)
        {
        }

        private void HandleClick10(object sender, EventArgs e)
        {
        }

        private void HandleClick11(object sender, EventArgs e)
        {
        }

        private void HandleClick12(object sender, EventArgs e)
        {
        }

        private void HandleClick13(object sender, EventArgs e)
        {
        }

        private void HandleMenuOpening(object sender, CancelEventArgs e)
        {
        }

        private void HandleClick14(object sender, EventArgs e)
        {
        }

        protected override void Dispose(bool disposing)
        {
            // Disposing the container also disposes the NotifyIcon added to it in
            // InitializeComponent, which takes the icon out of the tray.
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the tray icon and a context menu of fifteen items, where each item's text is its
        /// own field name. The menu is attached and Visible is set to true during construction. The
        /// icon therefore appears in the tray from the constructor onward, before the form is shown
        /// and hidden. Its picture is the form's Icon as it stands at that moment.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            this.NotifyIcon = new NotifyIcon(this.components);
            // Mono's NotifyIcon(IContainer) does not join the container (.NET's does, and takes
            // this Add as done), so Dispose would leave the icon to a finalizer after the exit.
            this.components.Add(this.NotifyIcon);
            this.cmsBottom = new skContextMenuStrip();
            this.cmsBottom.Items.AddRange(new ToolStripItem[] {
                this.tsmiItem1 = new ToolStripMenuItem("tsmiItem1"), this.tsmiFeedback = new ToolStripMenuItem("tsmiFeedback"),
                this.tsmiItem2 = new ToolStripMenuItem("tsmiItem2"), this.tsmiItem3 = new ToolStripMenuItem("tsmiItem3"),
                this.tsmiItem4 = new ToolStripMenuItem("tsmiItem4"), this.tsmiItem5 = new ToolStripMenuItem("tsmiItem5"),
                this.tsmiItem6 = new ToolStripMenuItem("tsmiItem6"), this.tsmiItem7 = new ToolStripMenuItem("tsmiItem7"),
                this.tsmiItem8 = new ToolStripMenuItem("tsmiItem8"), this.tsmiItem9 = new ToolStripMenuItem("tsmiItem9"),
                this.tsmiItem10 = new ToolStripMenuItem("tsmiItem10"), this.tsmiItem11 = new ToolStripMenuItem("tsmiItem11"),
                this.tsmiItem12 = new ToolStripMenuItem("tsmiItem12"), this.tsmiItem13 = new ToolStripMenuItem("tsmiItem13"),
                this.tsmiItem14 = new ToolStripMenuItem("tsmiItem14")});
            this.NotifyIcon.ContextMenuStrip = this.cmsBottom;
            this.NotifyIcon.Icon = this.Icon;
            this.NotifyIcon.Visible = true;
        }

        private void RunStartupWork()
        {
        }
    }

    internal static class Program
    {
        /// <summary>
        /// These two constants are passed with a null first argument to DoSendMessage when a second
        /// copy finds the port taken.
        /// </summary>
        private const string InstanceMessageTarget = "";
        private const string InstanceMessageText = "";

        /// <summary>
        /// The running copy's socket (CheckRunningInstance); held until ExitApp or the end of the process.
        /// </summary>
        internal static System.Net.Sockets.TcpListener InstanceListener;

        /// <summary>
        /// A true result sends Main down the signal-and-exit path. Under Mono a named mutex, the
        /// process list and window messages do not reach another process, so the running copy
        /// listens on 127.0.0.1 at a port made from exePath, which a second copy cannot take.
        /// </summary>
        public static bool CheckRunningInstance(string exePath)
        {
            // The mask & 0x1FFF keeps the low 13 bits and drops the sign bit, so the offset lies
            // in 0..8191 and the port in 20000..28191, even for a negative hash. For a hash of
            // 0x12345678 the offset is 0x1678 = 5752, giving port 25752. Two paths whose hashes
            // share the low 13 bits get the same port.
            var listener = new System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 20000 + (exePath.GetHashCode() & 0x1FFF));
            try
            {
                // Start binds the port. Every SocketException thrown here, whatever its cause,
                // leads to a true result and to the signal-and-exit path in Main.
                listener.Start();
            }
            catch (System.Net.Sockets.SocketException)
            {
                return true;
            }
            // Only a successful bind stores the listener. It stays bound until ExitApp stops it or
            // the process ends, and that is what makes later copies fail at Start. On the true
            // path InstanceListener stays null, which is why ExitApp uses a null-conditional call
            // on it.
            InstanceListener = listener;
            return false;
        }

        [STAThread]
        private static void Main()
        {
            // Both calls come before any window is created. SetCompatibleTextRenderingDefault
            // throws InvalidOperationException once a window exists in the application.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            // The check runs before any form exists. A second copy therefore sends its message and
            // returns without showing a window, creating a tray icon or starting a message loop.
            if (CheckRunningInstance(Application.ExecutablePath))
            {
                quameVik.CoreFoundation.Common.DoSendMessage(null, InstanceMessageTarget, InstanceMessageText);
                return;
            }
            // The message loop is bound to ProcForm. Its constructor creates the tray icon, and
            // its first Shown event hides it and opens MainForm.
            Application.Run(new ProcForm());
        }
    }
}
