/*
 * A plain WinForms Form holding a table view, a key control and a progress bar. It overrides
 * key-down and load handling and handles row, column and cell clicks on the table. Construction
 * builds the designer controls.
 */
using System;
using System.Windows.Forms;
using System.Resources;
using quameVik.Components;
using quameVik.CoreFoundation;
using quameVik.CoreModule;

namespace BTPhone
{
    public class frmKeyboard : Form
    {
        /// <summary>
        /// This is null by default, and Dispose releases it only if it has been set.
        /// </summary>
        System.ComponentModel.IContainer components = null;
        private skTableView downLoadTable;
        private skControlKey selectKey;
        private skProgressBar skProgressBar1;

        public frmKeyboard()
        {
            InitializeComponent();
        }

        void InitializeComponent()
        {
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
        }

        protected override void OnLoad(EventArgs e)
        {
        }

        void downLoadTable_OnRowClicked(object sender, skTableViewArgs e)
        {
        }

        void downLoadTable_OnColumnClick(object sender, skTableViewArgs e)
        {
        }

        void DownLoadTable_OnCellClick(object sender, skTableViewArgs e)
        {
        }

        /// <summary>
        /// Managed components are released only on an explicit Dispose call. Base disposal runs on
        /// both paths.
        /// </summary>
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
