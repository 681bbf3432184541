/*
 * A scripts window that exists as one shared instance: ShowFrom builds it on the first call and
 * afterwards only replaces the stored Bluetooth device, and a close request is cancelled and
 * turned into hiding unless isClose has been set. Four panels (install, confusion, upload,
 * certificate) are switched by methods that make one visible and hide the rest. Row builders turn
 * script, task and AirPlay device lists into tbDataGridViewRow lists whose Tag keeps the source
 * object for later handlers. LoadDownloadRows requests downloads for script items and fills
 * dgvDownload with rows in alternating colours, while start and install actions hide the window
 * and pass control to Switch.
 */
using quameVik.Android;
using quameVik.Areas.Script.Controllers;
using quameVik.Components;
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using quameVik.Device.Script;
using quameVik.Forward;
using quameVik.MuxClient;
using quameVik.PushBox;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using System.Linq;
using System.Threading;
using BTPhone.Properties;

namespace BTPhone
{
    public partial class frmScript : quameVik.CoreModule.frmBase
    {
        #region Private

        /// <summary>
        /// While false, BeforeFormClose cancels any close and hides the form instead; SetCloseState
        /// sets it true for every sender that is not a tbToolStripButton.
        /// </summary>
        private bool isClose = false;
        /// <summary>
        /// LoadDownloadRows clears this both on empty input and right after the download request
        /// returns, before any rows are built.
        /// </summary>
        private bool lockScriptList = false;
        private Thread threadInstall;

        private System.ComponentModel.IContainer components;
        private tbButton tbButton1;
        private tbPanel tbPanel1;
        private tbRadioButton tbRadioButton1;
        private tbRadioButton tbRadioButton2;
        private tbPanel pnlInstall;
        private tbPanel tbPanel3;
        private tbPanel pnlConfusion;
        private tbPanel tbPanel5;
        private tbPanel pnlTaskOption;
        private tbPanel pnlTaskState;
        private tbTextBox txtSearch;
        private tbButton tbButton2;
        private tbButton tbButton3;
        private tbButton tbButton4;
        private tbButton tbButton5;
        private tbPanel tbPanel8;
        private tbPanel tbPanel9;
        private tbCheckBox chkTaskAvaliable;
        private tbButton btnTaskAction;
        private tbComboBox tbComboBox1;
        private tbButton tbButton7;
        private tbComboBox tbComboBox2;
        private System.Windows.Forms.DateTimePicker dateTimePicker1;
        private tbRadioButton tbRadioButton3;
        private tbRadioButton tbRadioButton4;
        private tbButton tbButton8;
        private tbButton tbButton9;
        private tbButton tbButton10;
        private tbButton tbButton11;
        private tbButton tbButton12;
        private tbTextBox txtPath;
        private tbButton tbButton13;
        private tbTextBox tbTextBox3;
        private tbPanel pnlUpload;
        private tbPanel tbPanel11;
        private tbButton tbButton14;
        private tbButton tbButton15;
        private tbButton tbButton16;
        private tbButton tbButton17;
        private tbButton tbButton18;
        private tbButton tbButton19;
        private tbButton tbButton20;
        private tbButton tbButton21;
        private tbButton tbButton22;
        private tbButton tbButton23;
        private tbButton tbButton24;
        private tbButton tbButton25;
        private tbButton tbButton26;
        private tbTextBox tbTextBox4;
        private tbTextBox tbTextBox5;
        private tbButton tbButton27;
        private tbComboBox tbComboBox3;
        private tbButton tbButton28;
        private tbButton tbButton29;
        private skPanel pnlCertificate;
        private skLabel skLabel1;
        private skLabel skLabel2;
        private skPanel skPanel2;
        private skButton skButton1;
        private skButton skButton2;
        private skButton skButton3;
        private skButton skButton4;
        private skControlBorder skControlBorder1;
        private skPanel skPanel3;
        private tbDataGridViewEx dgvScript;
        private bool isB2i;
        private bool b2iFlag;
        private skTableView skTableView1;
        private scActionInfo currentAction;
        private Color rowColor1;
        private Color rowColor2;
        private Color rowColor3;
        private Color rowColor4;
        private tbDataGridViewEx dgvDownload;
        private scTask currentTask;
        private tbDataGridViewEx dgvDevice;

        #endregion

        #region Public Static

        /// <summary>
        /// The single instance made by ShowFrom; HideForm, CloseAndHide, btnStart_Click and
        /// menuStart_Click all reach the window through it.
        /// </summary>
        public static frmScript frmShow = null;
        /// <summary>
        /// Replaced on every ShowFrom call, including with null, so it always holds the device from
        /// the latest call.
        /// </summary>
        private static quameVik.CoreModule.BluetoothDevice m_dev;

        /// <summary>
        /// Only the first call constructs the form; later calls just swap m_dev and log whether the
        /// device is null. The form is not shown here and frmMain is not read.
        /// </summary>
        public static void ShowFrom(MainForm frmMain, quameVik.CoreModule.BluetoothDevice dev)
        {
            if (frmShow == null)
            {
                frmScript.m_dev = dev;
                frmShow = new frmScript();
                Log.WriteLine("frmScript", "real open");
            }
            else
            {
                frmScript.m_dev = dev;
                Log.WriteLine("frmscript", "no open");
                if (dev == null)
                {
                    Log.WriteLine("frmscript", "no open dev is null");
                }
                else
                {
                    Log.WriteLine("frmscript", "no open " + dev.ToString());
                }
            }
        }

        #endregion

        #region 窗体操作

        public frmScript()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// Cancelling through the ref flag keeps frmShow a live, reusable instance instead of a
        /// disposed one.
        /// </summary>
        protected override void BeforeFormClose(ref bool pblnCancelClose)
        {
            if (!this.isClose)
            {
                this.HideForm();
                pblnCancelClose = true;
            }
        }

        protected override void InitControls()
        {
            this.canDrag = false;
            this.SetLanguageInterface();
        }

        /// <summary>
        /// Hides only after ShowFrom has set the static instance.
        /// </summary>
        public void HideForm()
        {
            if (frmShow != null)
            {
                this.Hide();
            }
        }

        void BtnSecurity_Click(object sender, EventArgs e)
        {
            this.ShowConfusionPage(sender, e);
        }
        #endregion

        #region 私有方法
        private void InitControlText()
        {
        }

        private void OnStopButtonClick(BtnClickEventArgs c)
        {
        }

        /// <summary>
        /// SetCloseState must run first so isClose reflects the sender before the hide; the hide
        /// goes through frmShow rather than this.
        /// </summary>
        private void CloseAndHide(object c)
        {
            SetCloseState(c);
            frmShow.HideForm();
        }

        private void SetCloseState(object c)
        {
            this.Activate();
            // Toolbar buttons leave isClose false, so a later close is still cancelled; any other
            // sender marks the form as really closing.
            this.isClose = !(c is tbToolStripButton);
        }

        private void txtSearch_TextChanged(tbTextBox c, string e)
        {
        }
        #endregion

        #region 内部方法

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

        private void SelectScriptPage()
        {
        }

        private void SelectInstallPage()
        {
        }
        #endregion

        #region 安装脚本

        private void OnActionSelected(object c, scActionInfo e)
        {
        }

        /// <summary>
        /// Hides this window first, then asks Switch to show its install view.
        /// </summary>
        private void ShowInstallSwitch()
        {
            this.HideForm();
            Switch.ShowClick(SwitchTitle.Install);
        }

        private void dgvDownload_CellButtonClick(object c, CellButtonEventArgs e)
        {
        }

        /// <summary>
        /// Each row gets a checkbox cell with the name, a centred grey version cell, a status image
        /// and a button cell; the list is pre-sized to the script count.
        /// </summary>
        private List<tbDataGridViewRow> CreateActionRows(List<scActionInfo> scripts, bool useAsyncCaptureScreen)
        {
            tbDataCell c;
            List<tbDataGridViewRow> rows = new List<tbDataGridViewRow>(scripts.Count);

            foreach (scActionInfo sc in scripts)
            {
                tbDataGridViewRow row = new tbDataGridViewRow();
                row.AddCheckBoxCell(sc.name);
                c = row.AddTextCell(sc.version == null ? "" : (sc.version.Length < 7 ? sc.version : ""));
                c.TextAlignment = skStringAlignment.Center;
                c.FontColor = Theme.GrayColor;
                // CanHideVersion picks the expired icon; otherwise the OK icon is used.
                row.AddImageCell(sc.CanHideVersion ? Resources.ver_expired.ToImage() : Resources.ver_ok.ToImage());

                bool IsInstall = sc.IsVersionOK();
                // The button carries running, installed (IsVersionOK), availability flags and the
                // menu JSON built by GetMenuJson.
                row.AddButton(new CellButtonArgs(sc.IsRuning, IsInstall, sc.IsAvaliable, GetMenuJson(sc)));

                row.Tag = sc;
                rows.Add(row);
            }
            return rows;
        }

        /// <summary>
        /// Five fixed, distinct keys go into the extra data, so Add cannot collide, though values
        /// may be null; menu entries are added only for non-empty support and buy URLs, and the
        /// state comes from GetState before CellButtonMenuData serialises everything.
        /// </summary>
        private string GetMenuJson(scActionInfo scriptLib)
        {
            Dictionary<string, string> dicExt = new Dictionary<string, string>();
            dicExt.Add("predate", scriptLib.predate);
            dicExt.Add("regdate", scriptLib.regdate);
            dicExt.Add("lastupdate", scriptLib.lastupdate);
            dicExt.Add("system", scriptLib.system);
            dicExt.Add("version", scriptLib.version);

            var dicMenu = new Dictionary<CellButtonEventInfo, string>();
            if (!string.IsNullOrEmpty(scriptLib.supportUrl))
                dicMenu.Add(CellButtonEventInfo.Support, scriptLib.supportUrl);

            if (!string.IsNullOrEmpty(scriptLib.buyUrl))
                dicMenu.Add(CellButtonEventInfo.Recommend, scriptLib.buyUrl);

            CellButtonMenuData menuData = new CellButtonMenuData(this.GetState(scriptLib.state), dicExt, dicMenu);
            return menuData.ToJson();
        }

        private void LoadDownloadRows(List<scActionItem> list)
        {
            // Null or empty input releases the list lock and returns without any download request.
            if (list == null || list.Count == 0)
            {
                this.lockScriptList = false;
                return;
            }
            // One call covers every item; the result maps save names to contexts and may be null.
            Dictionary<string, HttpFileContext> contexts = CommData.NTOOFilesDownload(DeviceEditionInfo.Id, ScriptBoxEditionTypeInfo.Id, PhoneModel.Id, list.ToArray());
            this.lockScriptList = false;

            // The builder serves only the log line below; list.Count sets its initial character
            // capacity.
            StringBuilder sb = new StringBuilder(list.Count);
            // XOR flips index between 1 and 0: the first row gets 0 and rowColor1, the second 1
            // and rowColor2, and so on.
            byte index = 1;
            foreach (scActionItem item in list)
            {
                if (item.savename == "lassist_hotpatch.bundle.zip")
                {
                    sb.Append("lasist ");
                    Log.WriteLine(" *****" + item.url + ":" + item.IconUrl + ":" + item.IconUrl2);
                }
                sb.Append(item.name + ": download");
                // With a null map every task gets a null context; with a non-null map the indexer
                // throws KeyNotFoundException if an item's save name is absent.
                HttpFileContext context = (contexts == null) ? null : contexts[item.savename];
                DownLoadResourceTask rowData = new DownLoadResourceTask(item.name, item.FullPath, item.url, context, item);
                Image img = Abc.SetIconScriptItem(rowData);
                // SetToCell produces the row from the task for dgvDownload, using the icon chosen
                // by Abc.SetIconScriptItem.
                tbDataGridViewRow row = rowData.SetToCell(this.dgvDownload, 21, img);
                index = (byte)(index ^ 1);
                row.CellColor = (index == 0) ? this.rowColor1 : this.rowColor2;
                CellButtonStates states = new CellButtonStates();
                // State 1 gives a selected "II" button; 0 and every other value give a normal
                // "III" button.
                switch (item.state)
                {
                    case 0:
                        states.Add("III", CellButtonItemState.Normal);
                        break;

                    case 1:
                        states.Add("II", CellButtonItemState.Select);
                        break;

                    default:
                        states.Add("III", CellButtonItemState.Normal);
                        break;
                }
                row.AddButton(new CellButtonArgs(states));
                // Installed or upgrade-now tasks get an UploadScriptBoxLibList service and
                // DownState wanconDownLoadState; other states keep what the task set.
                switch (rowData.State)
                {
                    case ScriptStructTagState.Installed:
                    case ScriptStructTagState.UpgradeNow:
                        rowData.SeriveForBox = new UploadScriptBoxLibList();
                        rowData.DownState = TableDownLoadState.wanconDownLoadState;
                        break;
                }
                row.Tag = rowData;
            }
            Log.WriteLine("start down load" + sb.ToString());
        }
        #endregion

        #region 混淆脚本

        private void btnConfusion_Click(object c, EventArgs e)
        {
        }

        /// <summary>
        /// Of the four panels, only pnlConfusion stays visible.
        /// </summary>
        private void ShowConfusionPage(object c, EventArgs e)
        {
            this.pnlInstall.Visible = false;
            this.pnlCertificate.Visible = false;
            this.pnlUpload.Visible = false;
            this.pnlConfusion.Visible = true;
        }
        #endregion

        #region 上传脚本

        /// <summary>
        /// Shows only the upload panel, hiding the three others.
        /// </summary>
        private void ShowUploadPage()
        {
            this.pnlInstall.Visible = false;
            this.pnlCertificate.Visible = false;
            this.pnlUpload.Visible = true;
            this.pnlConfusion.Visible = false;
        }
        #endregion

        #region 脚本工作树

        private void LoadTaskTree()
        {
        }

        private void OnTaskMoved(object c, scTask scriptLib)
        {
        }

        private void OnTaskSelected(object c, scTask e)
        {
        }

        private void ClearTaskTree()
        {
        }

        private void dgvTask_CellButtonClick(object c, CellButtonEventArgs e)
        {
        }

        private object[] GetTaskValues(scTask scriptLib)
        {
            return null;
        }

        /// <summary>
        /// State text comes from the enum's ToString; the button gets running when the state is
        /// stRunning, installed false, available true, and the task Id.
        /// </summary>
        private List<tbDataGridViewRow> CreateTaskRows(List<scTask> scripts, bool useAsyncCaptureScreen)
        {
            List<tbDataGridViewRow> rows = new List<tbDataGridViewRow>(scripts.Count);
            foreach (scTask script in scripts)
            {
                tbDataGridViewRow row = new tbDataGridViewRow();
                row.AddCheckBoxCell(script.Name);
                tbDataCell c = row.AddTextCell(script.state.ToString());
                c.TextAlignment = skStringAlignment.Center;
                c.FontColor = Theme.GrayColor;
                row.AddButton(new CellButtonArgs(script.state == ScriptState.stRunning, false, true, script.Id));
                row.Tag = script;
                rows.Add(row);
            }
            return rows;
        }
        #endregion

        #region 上传脚本

        private void btnUpload_Click(object c, EventArgs e)
        {
        }

        /// <summary>
        /// Hides through the shared instance, then asks Switch to show its start view.
        /// </summary>
        private void btnStart_Click(object c, EventArgs e)
        {
            frmShow.HideForm();
            Switch.ShowClick(SwitchTitle.Start);
        }

        /// <summary>
        /// The local copy is invoked once with null arguments and then removed from OpenSwitch, so
        /// the handlers that just ran are unsubscribed and fire only once per subscription.
        /// </summary>
        private void btnSwitch_Click(object c, EventArgs e)
        {
            EventHandler eh = Switch.OpenSwitch;
            if (eh != null)
            {
                eh(null, null);
                Switch.OpenSwitch -= eh;
            }
        }

        private void OnScreenShotPathSelected(object c, PathArgs e)
        {
        }
        #endregion

        #region 右键菜单

        private void menuStart_Click(object c, EventArgs e)
        {
            frmShow.HideForm();
            Switch.ShowClick(SwitchTitle.Start);
        }

        private void menuScriptList_Click(object c, EventArgs e)
        {
        }

        private void menuConfusion_Click(object c, EventArgs e)
        {
        }

        private void menuUpload_Click(object c, EventArgs e)
        {
            this.ShowUploadPage();
        }

        /// <summary>
        /// Refresh reruns the search handler with the current search box and a null text argument.
        /// </summary>
        private void menuRefresh_Click(object c, EventArgs e)
        {
            this.txtSearch_TextChanged(this.txtSearch, null);
        }
        #endregion

        #region 企业证书


        private void OpenInstallPage()
        {
            this.SelectInstallPage();
        }

        private void SelectCertificatePage()
        {
        }
        #endregion

        #region 企业证书安装列表

        /// <summary>
        /// Each device row shows the name, an empty centred grey cell, and a button with states
        /// Select, Normal, Normal and an empty string; Tag keeps the AirPlayDevice.
        /// </summary>
        private List<tbDataGridViewRow> CreateDeviceRows(List<AirPlayDevice> scriptLibs, bool useAsyncCaptureScreen)
        {
            List<tbDataGridViewRow> rows = new List<tbDataGridViewRow>(scriptLibs.Count);
            foreach (AirPlayDevice scriptLib in scriptLibs)
            {
                tbDataGridViewRow row = new tbDataGridViewRow();
                row.AddCheckBoxCell(scriptLib.Name);
                tbDataCell c = row.AddTextCell("");
                c.TextAlignment = skStringAlignment.Center;
                c.FontColor = Theme.GrayColor;
                row.AddButton(new CellButtonArgs(CellButtonItemState.Select, CellButtonItemState.Normal, CellButtonItemState.Normal, ""));
                row.Tag = scriptLib;
                rows.Add(row);
            }
            return rows;
        }

        /// <summary>
        /// Builds a two-row table with Ids -1 and 1 and localised texts; ValueMember is Id, so the
        /// value passed in selects by Id, and the Tag column stays null.
        /// </summary>
        private void BindComboBox(ComboBox cb, int value)
        {
            DataTable dt = new DataTable();
            dt.Columns.Add("Id", typeof(int));
            dt.Columns.Add("Text", typeof(string));
            dt.Columns.Add("Tag", typeof(object));
            DataRow dr = dt.NewRow();
            dr.ItemArray = new object[] { -1, this.GetMsgByLID("7.Script.Str50"), null };
            dt.Rows.Add(dr);
            dr = dt.NewRow();
            dr.ItemArray = new object[] { 1, this.GetMsgByLID("7.Script.Str51"), null };
            dt.Rows.Add(dr);
            cb.DataSource = dt;
            cb.DisplayMember = "Text";
            cb.ValueMember = "Id";
            cb.SelectedValue = value;
        }

        private void lnkHelp_Click(object c, EventArgs e)
        {
        }

        private void btnCertificateOption_Click(object c, EventArgs e)
        {
        }

        private void btnCertificateRefresh_Click(object c, EventArgs e)
        {
        }

        private void lnkBuy_Click(object c, EventArgs e)
        {
        }
        #endregion

        #region 安装企业证书 - 实现IOS操作


        private void SetB2iState(bool isb2i)
        {
            this.isB2i = isb2i;
        }

        /// <summary>
        /// All four controls follow the single test state == stAvaliable; calls from other threads
        /// are marshalled with Invoke, which waits until the UI thread has applied them.
        /// </summary>
        private void UpdateTaskState(scTask scriptLib)
        {
            Action action = delegate ()
            {
                this.chkTaskAvaliable.Checked = scriptLib.state == ScriptState.stAvaliable;
                this.pnlTaskState.Visible = scriptLib.state == ScriptState.stAvaliable;
                this.pnlTaskOption.Visible = scriptLib.state == ScriptState.stAvaliable;
                this.btnTaskAction.Visible = scriptLib.state == ScriptState.stAvaliable;
            };
            if (base.InvokeRequired)
            {
                base.Invoke(action);
            }
            else
            {
                action();
            }
        }
        #endregion

        #region 按钮点击
        /// <summary>
        /// Selecting a device always resets isB2i to false.
        /// </summary>
        private void OnDeviceSelected(object c, AirPlayDevice scriptLib)
        {
            SetB2iState(false);
        }
        #endregion

        #region 右键菜单点击2


        /// <summary>
        /// The path is trimmed before the check, so a whitespace-only selection leaves txtPath
        /// unchanged.
        /// </summary>
        private void OnFilePathSelected(object c, PathArgs e)
        {
            if (e.SelectPath.Trim() != "")
            {
                SetFilePath(e.SelectPath.Trim());
            }
        }

        private void SetFilePath(string p)
        {
            this.txtPath.Text = p;
        }
        #endregion
    }

    #region 其它
    /// <summary>
    /// Event data carrying the chosen path as a public field, read by OnFilePathSelected.
    /// </summary>
    public class PathArgs : EventArgs
    {
        public string SelectPath;
    }
    #endregion
}
