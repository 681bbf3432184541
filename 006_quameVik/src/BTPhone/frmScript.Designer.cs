using System.Drawing;
using System.Windows.Forms;
using quameVik.Components;
using quameVik.CoreModule;

namespace BTPhone
{
    partial class frmScript
    {
        /// <summary>
        /// The controls the script manager's code uses: the four pages (install, confusion,
        /// upload, certificate), the task options, the search and path boxes and the download
        /// table.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.pnlInstall = new tbPanel();
            this.pnlConfusion = new tbPanel();
            this.pnlUpload = new tbPanel();
            this.pnlCertificate = new skPanel();
            this.pnlTaskOption = new tbPanel();
            this.pnlTaskState = new tbPanel();
            this.txtSearch = new tbTextBox();
            this.txtPath = new tbTextBox();
            this.chkTaskAvaliable = new tbCheckBox();
            this.btnTaskAction = new tbButton();
            this.dgvDownload = new tbDataGridViewEx();
            this.SuspendLayout();
            //
            // pnlInstall: the search box and the download table
            //
            this.pnlInstall.Name = "pnlInstall";
            this.pnlInstall.Dock = DockStyle.Fill;
            this.txtSearch.Name = "txtSearch";
            this.txtSearch.Dock = DockStyle.Top;
            this.dgvDownload.Name = "dgvDownload";
            this.dgvDownload.Dock = DockStyle.Fill;
            this.dgvDownload.CellButtonClick += this.dgvDownload_CellButtonClick;
            this.pnlInstall.Controls.Add(this.dgvDownload);
            this.pnlInstall.Controls.Add(this.txtSearch);
            //
            // pnlConfusion: the task options and state
            //
            this.pnlConfusion.Name = "pnlConfusion";
            this.pnlConfusion.Dock = DockStyle.Fill;
            this.pnlConfusion.Visible = false;
            this.pnlTaskOption.Name = "pnlTaskOption";
            this.pnlTaskOption.Dock = DockStyle.Top;
            this.pnlTaskOption.Height = 60;
            this.pnlTaskState.Name = "pnlTaskState";
            this.pnlTaskState.Dock = DockStyle.Top;
            this.pnlTaskState.Height = 30;
            this.chkTaskAvaliable.Name = "chkTaskAvaliable";
            this.chkTaskAvaliable.Location = new Point(10, 5);
            this.btnTaskAction.Name = "btnTaskAction";
            this.btnTaskAction.Location = new Point(10, 5);
            this.pnlTaskState.Controls.Add(this.chkTaskAvaliable);
            this.pnlTaskOption.Controls.Add(this.btnTaskAction);
            this.pnlConfusion.Controls.Add(this.pnlTaskOption);
            this.pnlConfusion.Controls.Add(this.pnlTaskState);
            //
            // pnlUpload: the script path
            //
            this.pnlUpload.Name = "pnlUpload";
            this.pnlUpload.Dock = DockStyle.Fill;
            this.pnlUpload.Visible = false;
            this.txtPath.Name = "txtPath";
            this.txtPath.Dock = DockStyle.Top;
            this.pnlUpload.Controls.Add(this.txtPath);
            //
            // pnlCertificate
            //
            this.pnlCertificate.Name = "pnlCertificate";
            this.pnlCertificate.Dock = DockStyle.Fill;
            this.pnlCertificate.Visible = false;
            //
            // frmScript
            //
            this.ClientSize = new Size(760, 520);
            this.Controls.Add(this.pnlInstall);
            this.Controls.Add(this.pnlConfusion);
            this.Controls.Add(this.pnlUpload);
            this.Controls.Add(this.pnlCertificate);
            this.Name = "frmScript";
            this.ResumeLayout(false);
        }

        /// <summary>
        /// The button state of a script's state number: 1 is selected, any other is normal (as in
        /// LoadDownloadRows).
        /// </summary>
        private CellButtonItemState GetState(int state)
        {
            return state == 1 ? CellButtonItemState.Select : CellButtonItemState.Normal;
        }
    }
}
