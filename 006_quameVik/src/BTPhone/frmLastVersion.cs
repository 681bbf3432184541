/*
 * A frmBase-derived form with two buttons, a label and a panel. Its control setup hooks into
 * frmBase through InitControls, and the constructor only builds the designer controls.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using quameVik.CoreFoundation;
using quameVik.Device;
using System.Timers;
using quameVik.CoreModule;
using BTPhone;

namespace BTPhone
{
    public class frmLastVersion : quameVik.CoreModule.frmBase
    {
        /// <summary>
        /// This stays null unless assigned, and Dispose checks it before releasing it.
        /// </summary>
        System.ComponentModel.IContainer components = null;
        private skButton skButton2;
        private skLabel skLabel1;
        private skButton skButton1;
        private skPanel skPanel1;

        public frmLastVersion()
        {
            InitializeComponent();
        }

        protected override void InitControls()
        {
        }

        void skButton3_Click(object sender, EventArgs e)
        {
        }

        void skButton4_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Contained components are disposed only when disposing is true and the container exists.
        /// The base form is disposed either way.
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
