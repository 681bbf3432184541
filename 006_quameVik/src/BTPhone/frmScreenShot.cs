/*
 * A frmBase-derived form that shows a screenshot image in a picture box and keeps the path it came
 * with. It provides copy and save buttons and an open-location handler. The constructor and
 * SetImage both take an image and a path, and LoadData and InitControls hook into frmBase.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Resources;
using quameVik;
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using quameVik.Components;
using quameVik.Device;
using quameVik.Properties;

namespace BTPhone
{
    public class frmScreenShot : frmBase
    {
        System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.PictureBox pictureBox;
        private tbButton copyButton;
        private tbButton saveButton;
        /// <summary>
        /// This is set from the constructor argument and held alongside the displayed image.
        /// </summary>
        private string screenshotPath;

        /// <summary>
        /// The image assignment depends on pictureBox having been created by InitializeComponent,
        /// so it has to stay after that call.
        /// </summary>
        public frmScreenShot(System.Drawing.Image img, string screenshotPath)
        {
            InitializeComponent();
            this.pictureBox.Image = img;
            this.screenshotPath = screenshotPath;
        }

        protected override void InitControls()
        {
        }

        public override void LoadData(params object[] args)
        {
        }

        public void SetImage(System.Drawing.Image img, string screenshotPath)
        {
        }

        void copyButton_Click(object sender, EventArgs e)
        {
        }

        void saveButton_Click(object sender, EventArgs e)
        {
        }

        void openLocation_Click(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The container is released only on explicit disposal when it exists, and then base
        /// disposal runs.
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
