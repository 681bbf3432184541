/*
 * An introduction form derived from frmBase, with a static ShowForm entry point and a static
 * ShowIntroduce flag whose getter returns true. The constructor builds the designer controls, and
 * close handling plugs into the frmBase and Form life cycle through InitControls and
 * OnFormClosing.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using BTPhone.Component.Form;

namespace BTPhone
{
    public class frmIntroduce : frmBase
    {
        public static void ShowForm()
        {
        }

        public static bool ShowIntroduce
        {
            get
            {
                return true;

            }
            set
            {
            }
        }

        /// <summary>
        /// This starts as null, and Dispose releases it only if something has assigned it.
        /// </summary>
        System.ComponentModel.IContainer components = null;
        skPictureBox setting;
        skButton rt_close;
        skButton lf_close;

        public frmIntroduce()
        {
            InitializeComponent();
        }

        protected override void InitControls()
        {
        }

        void OnLeftClosed(object sender, EventArgs e)
        {
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
        }

        /// <summary>
        /// Contained components are disposed only when disposing is true, and the base form is
        /// disposed in every case.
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
