/*
 * A popup menu form derived from skContainForm that holds three login menu items. It reports a
 * choice as a string through the public Selected handler, and it overrides deactivation and
 * positions itself at a given screen point through ShowMenu.
 */
using quameVik.CoreFoundation;
using quameVik.CoreModule;
using System;
using System.Windows.Forms;
using System.Net.NetworkInformation;
using quameVik.Device;
using System.Drawing;
using System.Net.Sockets;

namespace BTPhone
{
    public class frmLoginMenu : skContainForm
    {
        LanguageInterface languageInterface = new LanguageInterface();

        /// <summary>
        /// This is a public delegate field rather than an event, so outside code can replace or
        /// invoke it directly. The string argument carries the chosen text.
        /// </summary>
        public EventHandler<string> Selected;

        public virtual LanguageInterface Language
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        /// <summary>
        /// This is not initialized here, so it is null unless assigned, and Dispose checks for
        /// that.
        /// </summary>
        System.ComponentModel.IContainer components;
        skLoginMenuItem item1;
        skLoginMenuItem item2;
        skLoginMenuItem item3;

        public frmLoginMenu()
        {
            InitializeComponent();
        }

        public void Menu_Selected(object sender, string text)
        {
        }

        protected override void OnDeactivate(EventArgs e)
        {
        }

        public void ShowMenu(Point screenPoint)
        {
        }

        /// <summary>
        /// Managed components are disposed only when disposing is true, and the base form is
        /// disposed on both paths.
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
}
