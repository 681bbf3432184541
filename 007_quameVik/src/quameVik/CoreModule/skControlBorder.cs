using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// An skControl with a border. mWidth and mHeight hold the laid-out size (they follow the
    /// control's size, and AdjustSize applies them back); mMarginHorizontal and mMarginVertical are
    /// the room that the padding and border take on each axis.
    /// </summary>
    public class skControlBorder : skControl
    {
        protected float mWidth;
        protected float mHeight;
        protected int mBorderWidth;
        protected Color mBorderColor = Color.Empty;
        protected Padding mBorderPadding;

        public skControlBorder()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint, true);
            mWidth = Width;
            mHeight = Height;
        }

        protected int mMarginHorizontal
        {
            get { return Padding.Horizontal + mBorderPadding.Horizontal + 2 * mBorderWidth; }
        }

        protected int mMarginVertical
        {
            get { return Padding.Vertical + mBorderPadding.Vertical + 2 * mBorderWidth; }
        }

        public virtual int BorderWidth
        {
            get { return mBorderWidth; }
            set { mBorderWidth = value; AutoRefreshUI(); }
        }

        public virtual Color BorderColor
        {
            get { return mBorderColor; }
            set { mBorderColor = value; AutoRefreshUI(); }
        }

        [Description("边框内边距")]
        public virtual Padding skBorderPadding
        {
            get { return mBorderPadding; }
            set { mBorderPadding = value; AutoRefreshUI(); }
        }

        /// <summary>
        /// Repaints when the subclass allows automatic refresh.
        /// </summary>
        protected virtual void AutoRefreshUI()
        {
            if (AutoRefresh)
            {
                Invalidate();
            }
        }

        /// <summary>
        /// The text colour for the current state.
        /// </summary>
        protected virtual Color GetColor()
        {
            return Enabled ? ForeColor : SystemColors.GrayText;
        }

        /// <summary>
        /// Shows a text as this control's tooltip.
        /// </summary>
        protected virtual void WriteTip(string text)
        {
            mToolTip = text;
        }

        public override void AdjustSize()
        {
            if (mWidth > 0 && mHeight > 0)
            {
                Size = new Size((int)Math.Ceiling(mWidth), (int)Math.Ceiling(mHeight));
            }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            mWidth = Width;
            mHeight = Height;
            base.OnSizeChanged(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            DrawBackground(e.Graphics, ClientRectangle);
            DrawBackgroundImage(e.Graphics, ClientRectangle);
            base.OnPaint(e);
            if (mBorderWidth > 0 && mBorderColor != Color.Empty)
            {
                using (Pen pen = new Pen(mBorderColor, mBorderWidth))
                {
                    e.Graphics.DrawRectangle(pen, mBorderWidth / 2, mBorderWidth / 2, Width - mBorderWidth, Height - mBorderWidth);
                }
            }
        }
    }
}
