/*
 * A popup form derived from skContainForm that keeps a screen point, row-sizing values and two
 * lists, one of history items and one of panels. The constructor records the point first, then
 * builds the designer controls, then creates both lists. After construction the lists exist and
 * are empty. Disposal releases the designer container before handing off to the base form.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using quameVik.Device;
using quameVik.Android;
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using quameVik.Components;

namespace BTPhone
{
    public class frmHistroy : skContainForm
    {
        LanguageInterface languageInterface = new LanguageInterface();

        public LanguageInterface Language
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        Action<string> selectCb;

        /// <summary>
        /// The constructor creates both lists empty, after InitializeComponent has run.
        /// </summary>
        List<skHistroyItem> items;
        List<Panel> items2;
        public int ItemHeight, ItemMargin, HistroyWidth;
        public Point FormLocation;
        bool formDeactiving;

        public event Action<string> OnSelectDeviceCallBack
        {
            add
            {
            }

            remove
            {
            }
        }

        /// <summary>
        /// FormLocation is assigned before InitializeComponent, so the value is already set while
        /// the controls are being built.
        /// </summary>
        public frmHistroy(Point location)
        {
            FormLocation = location;
            InitializeComponent();
            items = new List<skHistroyItem>();
            items2 = new List<Panel>();
        }

        void InitHistroy()
        {
        }

        void vt_OnSetHistroyCallback(object sender, string e)
        {
        }

        void StartHandler_Click(object sender, MouseEventArgs e)
        {
        }

        protected override void OnDeactivate(EventArgs e)
        {
        }

        void HideHistroy()
        {
        }

        public void AddItem(skHistroyItem item)
        {
        }

        public void RefreshItem()
        {
        }

        public void AddSplit()
        {
        }

        public void HistroyShow()
        {
        }

        protected override void Dispose(bool disposing)
        {
            // Managed components are released only on an explicit Dispose call and only if a
            // container was created. On the finalizer path (disposing false) the call goes
            // straight to the base class.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// This stays null unless the designer code assigns it, which is why Dispose checks it
        /// before use.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private BTPhone.zControl.skFlowLayoutPanelWithScroll flowPanel;

        private void InitializeComponent()
        {
        }
    }
}
