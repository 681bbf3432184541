/*
 * A frmBase-derived form bound to one AirPlayDevice and to the MainForm that created it. It has a
 * handler for the device's client-connection events and two button handlers. Load and shown
 * processing hook into the standard Form life cycle.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using quameVik.CoreFoundation;
using quameVik.CoreModule;

namespace BTPhone
{
    public class frmLinker : quameVik.CoreModule.frmBase
    {
        /// <summary>
        /// This field and airPlayDevice both come from the constructor, and the form does not
        /// create either of them itself.
        /// </summary>
        MainForm mainForm;

        quameVik.CoreModule.AirPlayDevice airPlayDevice;

        System.ComponentModel.IContainer components;
        private quameVik.Components.tbPanel tbPanel1;
        private System.Windows.Forms.Label label1;
        private quameVik.Components.tbButton tbButton1;
        private System.Windows.Forms.Label label3;
        private quameVik.Components.tbPanel tbPanel2;
        private quameVik.Components.tbButton tbButton2;
        private quameVik.Components.tbPictureBox tbPictureBox1;

        /// <summary>
        /// Both references are stored before InitializeComponent, so they are already set while the
        /// designer code runs.
        /// </summary>
        public frmLinker(quameVik.CoreModule.AirPlayDevice airPlayDevice, MainForm form)
        {
            this.airPlayDevice = airPlayDevice;
            this.mainForm = form;
            InitializeComponent();
        }

        protected override void OnShown(EventArgs e)
        {
        }

        protected override void OnLoad(EventArgs e)
        {
        }

        void device_OnClientConnectionEvent(object sender, ServerArgs<string> e)
        {
        }

        void button1_Click(object sender, EventArgs e)
        {
        }

        void tbButton2_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The container is released only on an explicit Dispose call when one exists, and then
        /// base disposal always follows.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        #region

        private void InitializeComponent()
        {
        }

        #endregion

    }
}
