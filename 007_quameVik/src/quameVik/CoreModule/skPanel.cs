using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// A scrollable panel that keeps one ControlInfo per child, in the order they were added
    /// (skControlsInfoList), and a per-child value store (skControlsTable) for extender values.
    /// </summary>
    public class skPanel : ScrollableControl
    {
        protected bool mIsSuspendLayout;
        protected Point mSplitImageOffset = Point.Empty;
        protected int mSplitLineThickness = 1;
        protected bool mSkipNextResizeLayout;

        public skPanel()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true);
            skControlEnabled = true;
        }

        [Browsable(false)]
        public List<ControlInfo> skControlsInfoList { get; set; }

        [Browsable(false)]
        public Hashtable skControlsTable { get; set; }

        [Browsable(false)]
        public virtual bool IsSuspendLayout
        {
            get { return mIsSuspendLayout; }
            set { mIsSuspendLayout = value; }
        }

        [Browsable(false)]
        public bool skIsResizing { get; set; }

        [Browsable(false)]
        public Size? ResizeSize { get; set; }

        public bool skControlEnabled { get; set; }

        public bool skAutomatic { get; set; }

        public DashStyle skSplitLineDashStyle { get; set; } = DashStyle.Solid;

        public float[] skSplitLineWeight { get; set; }

        protected virtual void skInetializeComponent()
        {
            skControlsInfoList = new List<ControlInfo>();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            if (skControlsInfoList == null)
            {
                skControlsInfoList = new List<ControlInfo>();
            }
            skControlsInfoList.Add(new ControlInfo(e.Control));
            base.OnControlAdded(e);
        }

        protected override void OnControlRemoved(ControlEventArgs e)
        {
            if (skControlsInfoList != null)
            {
                skControlsInfoList.RemoveAll(info => info.Control == e.Control);
            }
            base.OnControlRemoved(e);
        }

        /// <summary>
        /// The image scaled to the rectangle's size.
        /// </summary>
        protected Image ResizeImage(Image img, Rectangle rect)
        {
            if (img.Width == rect.Width && img.Height == rect.Height)
            {
                return img;
            }
            return new Bitmap(img, Math.Max(1, rect.Width), Math.Max(1, rect.Height));
        }
    }
}
