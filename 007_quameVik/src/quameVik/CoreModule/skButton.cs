using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    /// <summary>
    /// A drawn button: a state strip background (ImageBackground, one frame per state), an icon
    /// (Image), its text, and a check state. Clicking it reports its DialogResult to its form.
    /// </summary>
    public class skButton : skControl, IButtonControl
    {
        protected Image mImageBackground;
        protected skImageState mImageBackgroundStateSplit = skImageState.Normal;
        protected Image mImage;
        protected Image mCheckedImage;
        protected Image mCheckedImageBackground;
        protected bool mChecked;
        protected ContentAlignment mTextHorAlign = ContentAlignment.MiddleCenter;
        protected skTextState mTextState = skTextState.Normal;
        protected skImageState mState = skImageState.Normal;

        public event EventHandler CheckedChanged;

        public skButton()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint, true);
        }

        public DialogResult DialogResult { get; set; }

        public Image ImageBackground
        {
            get { return mImageBackground; }
            set { mImageBackground = value; Invalidate(); }
        }

        public skImageState ImageBackgroundStateSplit
        {
            get { return mImageBackgroundStateSplit; }
            set { mImageBackgroundStateSplit = value; Invalidate(); }
        }

        public Image Image
        {
            get { return mImage; }
            set { mImage = value; Invalidate(); }
        }

        public Image CheckedImage
        {
            get { return mCheckedImage; }
            set { mCheckedImage = value; Invalidate(); }
        }

        public Image CheckedImageBackground
        {
            get { return mCheckedImageBackground; }
            set { mCheckedImageBackground = value; Invalidate(); }
        }

        public ContentAlignment TextHorAlign
        {
            get { return mTextHorAlign; }
            set { mTextHorAlign = value; Invalidate(); }
        }

        public skTextState TextState
        {
            get { return mTextState; }
            set { mTextState = value; Invalidate(); }
        }

        public skImageState State
        {
            get { return mState; }
            set { mState = value; Invalidate(); }
        }

        public bool AutoEllipsis { get; set; }

        /// <summary>
        /// Raises CheckedChanged when the value changes.
        /// </summary>
        public bool Checked
        {
            get { return mChecked; }
            set
            {
                if (mChecked == value)
                {
                    return;
                }
                mChecked = value;
                Invalidate();
                CheckedChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public void NotifyDefault(bool value)
        {
        }

        public void PerformClick()
        {
            if (CanSelect || Enabled)
            {
                OnClick(EventArgs.Empty);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            Invalidate();
        }

        protected override void OnGotFocus(EventArgs e)
        {
            mFocused = true;
            base.OnGotFocus(e);
            Invalidate();
        }

        protected override void OnLostFocus(EventArgs e)
        {
            mFocused = false;
            base.OnLostFocus(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            if (!Visible)
            {
                return;
            }
            Graphics g = e.Graphics;
            DrawBackground(g, ClientRectangle);
            Image background = (mChecked && mCheckedImageBackground != null) ? mCheckedImageBackground : mImageBackground;
            if (background != null)
            {
                // The strip holds one frame per mouse state (normal, hover, down, disabled) unless
                // it is a one-state image.
                int frames = mImageBackgroundStateSplit == skImageState.OneState ? 1 : 4;
                int frameWidth = Math.Max(1, background.Width / frames);
                int index = frames == 1 ? 0 : (!Enabled ? 3 : mIsMouseDown ? 2 : mMouseState == skMouseState.Hover ? 1 : 0);
                g.DrawImage(background, ClientRectangle, new Rectangle(index * frameWidth, 0, frameWidth, background.Height), GraphicsUnit.Pixel);
            }
            Image icon = (mChecked && mCheckedImage != null) ? mCheckedImage : mImage;
            int textLeft = 0;
            if (icon != null)
            {
                g.DrawImage(icon, new Rectangle(0, (Height - icon.Height) / 2, icon.Width, icon.Height));
                textLeft = icon.Width + 4;
            }
            if (!string.IsNullOrEmpty(Text))
            {
                TextFormatFlags flags = TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine;
                if (AutoEllipsis)
                {
                    flags |= TextFormatFlags.EndEllipsis;
                }
                if (mTextHorAlign == ContentAlignment.TopCenter || mTextHorAlign == ContentAlignment.MiddleCenter || mTextHorAlign == ContentAlignment.BottomCenter)
                {
                    flags |= TextFormatFlags.HorizontalCenter;
                }
                else if (mTextHorAlign == ContentAlignment.TopRight || mTextHorAlign == ContentAlignment.MiddleRight || mTextHorAlign == ContentAlignment.BottomRight)
                {
                    flags |= TextFormatFlags.Right;
                }
                TextRenderer.DrawText(g, Text, Font, new Rectangle(textLeft, 0, Width - textLeft, Height), Enabled ? ForeColor : SystemColors.GrayText, flags);
            }
            base.OnPaint(e);
        }
        #region What the key layout editor (skControlKey) and the image guide (skPanelGuid) use

        protected bool skIsUseAssembly;
        protected int mMargin = 2;
        protected bool mFocused;
        protected bool mCaretVisible;
        protected int mBlinkingCount;
        protected int mBlinKingInterval = 5;
        protected DateTime m_dtLastTime;
        protected Color mForeColor = Color.White;
        protected bool mForeLine;
        protected bool skIsOpen = true;
        protected int OpenRadius = 10;
        protected int OpenSize = 20;
        protected Color HoverColor = Color.FromArgb(0, 122, 255);
        protected int ColorAlpha = 128;
        protected DateTime mskRecordTime;
        /// <summary>
        /// Original keys that a bound key item may not keep; by default none (the pattern never
        /// matches).
        /// </summary>
        protected Regex mskMaxRegX = new Regex("(?!)");
        protected List<skKeyItem> mListErrorKeyItem;

        public bool skAutomatic { get; set; }
        public int BorderWidth { get; set; }
        public Color BorderColor { get; set; }
        public Image ButtonImage { get; set; }
        public Image ButtonImageSource { get; set; }
        public Image ButtonImageInactive { get; set; }
        public Image ButtonImageHover { get; set; }
        public Image ButtonImageActive { get; set; }

        /// <summary>
        /// Where navigation buttons sit: 0 beside the content, other values hide them.
        /// </summary>
        public int DirectionY { get; set; }

        /// <summary>
        /// The radius within which a press grabs a key's corner to resize it.
        /// </summary>
        protected int GetResizeRadius(skKeyItem item)
        {
            return item.ResizeSize;
        }

        protected static double skGetDistance(Point a, Point b)
        {
            return Math.Sqrt((double)(a.X - b.X) * (a.X - b.X) + (double)(a.Y - b.Y) * (a.Y - b.Y));
        }

        protected Point GetArcTopLeftPoint(int x, int y, int radius) { return new Point(x, y); }
        protected Point GetArcTopRightPoint(int x, int y, int radius) { return new Point(x, y); }
        protected Point GetArcBottomLeftPoint(int x, int y, int radius) { return new Point(x, y); }
        protected Point GetArcBottomRightPoint(int x, int y, int radius) { return new Point(x, y); }

        protected void DrawRectangle(Graphics g, Rectangle rect, Color borderColor, Color fillColor)
        {
            using (Brush brush = new SolidBrush(fillColor))
            {
                g.FillRectangle(brush, rect);
            }
            using (Pen pen = new Pen(borderColor))
            {
                g.DrawRectangle(pen, rect);
            }
        }

        /// <summary>
        /// Fills the circle in the rectangle and writes the mask text in it.
        /// </summary>
        protected void DrawFillEllipse(Color borderColor, Color fillColor, Graphics g, Rectangle rect, ref Color lastBackColor, ref string maskText, ref Font font)
        {
            lastBackColor = fillColor;
            using (Brush brush = new SolidBrush(fillColor))
            {
                g.FillEllipse(brush, rect);
            }
            using (Pen pen = new Pen(borderColor))
            {
                g.DrawEllipse(pen, rect);
            }
            if (!string.IsNullOrEmpty(maskText))
            {
                TextRenderer.DrawText(g, maskText, font, rect, borderColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }
        }

        /// <summary>
        /// Draws the cross through the middle of the key's area.
        /// </summary>
        protected void DrawCrossHorizonalLineHand(skKeyItem item, Graphics g, Pen pen)
        {
            Rectangle r = item.ActualRect;
            g.DrawLine(pen, r.Left, r.Top + r.Height / 2, r.Right, r.Top + r.Height / 2);
            g.DrawLine(pen, r.Left + r.Width / 2, r.Top, r.Left + r.Width / 2, r.Bottom);
        }

        /// <summary>
        /// The string format that places text as the alignment says.
        /// </summary>
        protected StringFormat GetStringFormat(ContentAlignment alignment)
        {
            StringFormat format = new StringFormat();
            int value = (int)alignment;
            format.Alignment = (value & 0x444) != 0 ? StringAlignment.Far : (value & 0x222) != 0 ? StringAlignment.Center : StringAlignment.Near;
            format.LineAlignment = value >= 0x100 ? StringAlignment.Far : value >= 0x10 ? StringAlignment.Center : StringAlignment.Near;
            return format;
        }

        /// <summary>
        /// The shadow colour of a key: its colour darkened, more for a higher shadow mode.
        /// </summary>
        protected Color GetShadowColor(int shadowMode, Color color)
        {
            int shade = Math.Max(0, 255 - 64 * (shadowMode + 1));
            return Color.FromArgb(color.A, color.R * shade / 255, color.G * shade / 255, color.B * shade / 255);
        }

        /// <summary>
        /// The key colour of a control mode: the button's fore colour.
        /// </summary>
        protected Color GetControlModeColor(int controlMode)
        {
            return mForeColor;
        }

        #endregion
    }
}
