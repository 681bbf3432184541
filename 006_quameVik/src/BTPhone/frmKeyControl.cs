using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using quameVik.Components;
using quameVik.CoreFoundation;
using System.Threading;
using System.Timers;
using quameVik.CoreModule;

namespace BTPhone
{
    public class frmKeyControl : frmBase
    {
        public static frmKeyControl frmShow = null;
        static string KeyInputText2 = "{0}";
        static skControlKey EditText = null;
        public static void ShowForm(skControlKey ctlKey)
        {
        }

        private void textbox_TextChanged(object sender, EventArgs e)
        {
        }
        static string Inputted = string.Empty;
        System.Timers.Timer delayTime = null;
        void delayTime_Elapsed(object sender, ElapsedEventArgs e)
        {
        }

        void SendButton_Click(object sender, EventArgs e)
        {
        }

        void backButton_Click(object sender, EventArgs e)
        {
        }

        static void Form_DragEnter(object sender, DragEventArgs e)
        {
        }

        static void Form_DragDrop(object sender, DragEventArgs e)
        {
        }

        static void Form_GiveFeedback(object sender, QueryContinueDragEventArgs e)
        {
        }

        System.ComponentModel.IContainer components = null;
        skControlKey defaultControlKey;
        skKeyInfo excludeCtlKeyInfo;
        skButton btn_clear;
        skFlowLayoutPanel controlPanel;
        skButton homeButton;
        skButton enterKeyButton;
        skButton searchButton;
        skButton sendButton;
        skButton deleteButton;
        skButton deletePanelButton;
        skButton langButton;
        skButton exThButton;
        skButton numberPanelButton;
        skButton spaceButton;
        skButton backButton;
        skControlBorder control1;
        skControlBorder keyBorder;
        skTableView exKeyPanel;
        System.Timers.Timer downTimer;

        Color FuncKeyNormalColor = DesignColor.GrayColor;
        Color FuncKeyClickedColor = Color.FromArgb(200, 64, 64, 64);
        Color TextKeyNormalColor = Color.FromArgb(200, 255, 255, 255);
        Color TextKeyClickedColor = Color.FromArgb(50, 0, 0, 0);
        Color TextKeyHoverColor = DesignColor.GrayLineColor;
        Color TextKeyDownColor = DesignColor.LineMouseDownColor;
        Color TextKeyOnclientColor = DesignColor.LineMouseOnColor;
        Color TextKeyNormalLineColor = DesignColor.GrayLineColor;

        Size exKeyPanelItemSize = new Size(45, 35);
        Padding exKeyPanelItemMargin = new Padding(0);

        int DownTimerCount = 0;
        int ColumButtonCount = 0;

        skTableRow lastInputRow = null;

        public frmKeyControl()
        {
            InitializeComponent();
            SetOnLineState(false);
#if !DEBUG
            this.WindowState = FormWindowState.Normal;
            this.ShowInTaskbar = false;
#endif
            base.Top = base.Top + base.Height - 80;
            base.Height = 80;


        }

        protected override void OnLoad(EventArgs e)
        {
        }

        protected override void OnShown(EventArgs e)
        {
        }

        void InitializeComponent()
        {
        }

        void LoadDefaultKey()
        {
        }

        void delayTimeSpan_Elapsed(object sender, ElapsedEventArgs e)
        {
        }

        void RefreshExKeyPanel()
        {
        }

        private int GetAllExButtonWidth()
        {
            return 0;
        }

        private skTableRow GetExKeyRow(skKeyInfo item, string t = "Add")
        {
            return null;
        }

        void exKeyPanel_SelectionChanged(object sender, EventArgs e)
        {
        }

        void exKeyPanel_OnColumnResized(object sender, skTableViewArgs e)
        {
        }

        void AddColumButton()
        {
        }

        void exKeyPanel_OnCellClick(object sender, skTableViewArgs e)
        {
        }

        private skButton MakeSelectedButton(skKeyType type)
        {
            skButton button = null;
            return button;
        }

        void searchButton_Click(object sender, EventArgs e)
        {
        }

        void enterKeyButton_Click(object sender, EventArgs e)
        {
        }

        void exThButton_Click(object sender, EventArgs e)
        {
        }

        void SpaceButton_Click(object sender, EventArgs e)
        {
        }

        void deleteButton_Click(object sender, EventArgs e)
        {
        }

        protected override void OnButtonClick(object sender, EventArgs e)
        {
        }

        public void HideForm()
        {
        }

        void homeButton_Click(object sender, EventArgs e)
        {
        }

        void deletePanelButton_Click(object sender, EventArgs e)
        {
        }

        void langButton_Click(object sender, EventArgs e)
        {
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        void InitializeComponent2()
        {
        }
    }
}
