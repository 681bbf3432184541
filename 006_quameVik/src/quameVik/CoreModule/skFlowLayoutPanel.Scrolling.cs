using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// What only 007's copy of this panel held (that copy stays out of the build).
    /// </summary>
    public partial class skFlowLayoutPanel
    {
        private readonly object syncThis = new object();
        protected bool mShowHorizontalScroll;
        protected bool mShowVerticalScroll;
        protected bool mHorizontalScrollVisible;
        protected bool mVerticalScrollVisible;

        /// <summary>
        /// Returning the current display origin means focusing a child never scrolls the panel
        /// to bring it into view.
        /// </summary>
        protected override Point ScrollToControl(Control activeControl)
        {
            return DisplayRectangle.Location;
        }

        /// <summary>
        /// 是否显示水平滚动
        /// </summary>
        public bool ShowHorizontalScroll
        {
            get { return mShowHorizontalScroll; }
            set
            {
                mShowHorizontalScroll = value;
                if (base.IsHandleCreated)
                {
                    base.Invalidate();
                }
            }
        }

        /// <summary>
        /// 是否显示纵向滚动
        /// </summary>
        public bool ShowVerticalScroll
        {
            get { return mShowVerticalScroll; }
            set
            {
                mShowVerticalScroll = value;
                if (base.IsHandleCreated)
                {
                    base.Invalidate();
                }
            }
        }

        /// <summary>
        /// 是否有水平滚动
        /// </summary>
        public bool HorizontalScrollVisible
        {
            get { return mHorizontalScrollVisible; }
        }

        /// <summary>
        /// 是否有纵向滚动
        /// </summary>
        public bool VerticalScrollVisible
        {
            get { return mVerticalScrollVisible; }
        }

        /// <summary>
        /// 锁定布局
        /// </summary>
        public new void SuspendLayout()
        {
            lock (syncThis)
            {
                base.SuspendLayout();
            }
        }

        /// <summary>
        /// 刷新滚动控件布局: the scroll extent along the flow (AutoSizeByScrollView).
        /// </summary>
        public virtual void AutoSizeScrollView()
        {
            AutoSizeByScrollView();
        }
    }
}
