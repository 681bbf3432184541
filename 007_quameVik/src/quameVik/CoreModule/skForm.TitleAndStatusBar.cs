using System.Drawing;

namespace quameVik.CoreModule
{
    public partial class skForm
    {
        /// <summary>
        /// A 16x16 copy of the form's icon, made in LoadForm.
        /// </summary>
        public Icon FrmSearchLocationIcon { get; set; }

        /// <summary>
        /// Keeps the form above other windows once it is shown.
        /// </summary>
        public bool FormShowTopMost { get; set; }

        /// <summary>
        /// Shows skTitle as the form's caption and repaints the title bar.
        /// </summary>
        protected virtual void RefreshShowTitle()
        {
            if (!string.IsNullOrEmpty(mTitle))
            {
                Text = mTitle;
            }
            Invalidate(new Rectangle(0, 0, Width, skTitleBarHeight));
        }

        /// <summary>
        /// Repaints the status bar at the bottom of the form.
        /// </summary>
        protected virtual void RefreshStatusBar()
        {
            Invalidate(new Rectangle(0, Height - skStatusBarHeight, Width, skStatusBarHeight));
        }
    }
}
