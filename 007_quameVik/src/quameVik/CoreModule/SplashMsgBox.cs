/*
 * Shows a short-lived message as a borderless window over a control, with at most one per control.
 * The static show method sizes the window from the measured text, paints a stretched background
 * and white text into a bitmap, positions the window with InitLoaction and shows it. A one-shot
 * System.Timers.Timer then uses BeginInvoke to run Stop, which closes and disposes the window. A
 * static dictionary keyed by control lets a new message replace the old one and lets Close dismiss
 * it early. skSplashInfo is a settings object read by skSplashBoxNew, not by this class.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Drawing;
using System.Timers;
using System.Runtime.InteropServices;
using System.Drawing.Drawing2D;

namespace quameVik.CoreModule
{
    /// <summary>
    /// Settings for one splash message. skSplashBoxNew.show reads ShowTime (converted to seconds
    /// when positive), Padding, skSplit, the background image and colour, text, font, colour,
    /// alignment, word wrap, line spacing and TopMost. The Show overloads that take this object
    /// also read skLocationAlignment.
    /// </summary>
    public class skSplashInfo
    {
        public int ShowTime = 0; //毫秒单位
        public int MaxWidth = -1;
        public Padding Padding = new Padding(19, 10, 19, 10);
        public skSplit skSplit = new skSplit(39, 26, 47, 40);
        public Image skBackgroundImage;
        public skImageState skBackgroundImageState;
        public skImageAlignment skLocationAlignment = skImageAlignment.None;
        public Boolean IsWordWrap = false;
        public String skText;
        public Font skTextFont;
        /// <summary>
        /// A positive value (15 by default) sends drawing through App.DrawText with line spacing.
        /// Zero or less uses the DrawString branch for each alignment.
        /// </summary>
        public int LineSpacing = 15;
        public Boolean TopMost = false;
        public Color skTextColor = Color.White;
        /// <summary>
        /// Transparent by default; skSplashBoxNew copies this to BackColor only when its alpha is
        /// 255.
        /// </summary>
        public Color skBackgroundColor = Color.Transparent;
        public ContentAlignment skTextAlign = ContentAlignment.MiddleCenter;
    }
    public class skSplashBox : Form
    {
        protected Double mShowTime;
        protected Boolean mAutoClose;
        /// <summary>
        /// System.Timers.Timer raises Elapsed on a thread-pool thread, so its handler must not
        /// touch the form directly.
        /// </summary>
        protected System.Timers.Timer mTimer;
        protected skControlBorder mButton;

        [DllImport("user32.dll")]
        static extern bool ShowWindow(HandleRef hWnd, int nCmdShow);

        public Double skShowTime
        {
            get
            {
                return this.mShowTime;
            }
            set
            {
                this.mShowTime = value;
            }
        }
        public Boolean skAutClose
        {
            get
            {
                return this.mAutoClose;
            }
            set
            {
                this.mAutoClose = value;
            }
        }

        /// <summary>
        /// Posts Stop to the UI thread with BeginInvoke, because the window must be closed from the
        /// thread that owns it.
        /// </summary>
        private void OnTimedEvent(Object sender, ElapsedEventArgs e)
        {
            this.BeginInvoke(new MethodInvoker(delegate ()
            {
                this.Stop();
            }));
        }

        /// <summary>
        /// Stops the timer first so it cannot fire again, then closes and disposes the window. The
        /// IsDisposed check lets Stop run more than once. A box closed by its own timer stays in
        /// infoDictionary, and a later show or Close for the same control calls Stop on it again
        /// and returns here.
        /// </summary>
        protected virtual void Stop()
        {
            if (this.mTimer != null)
            {
                this.mTimer.Stop();
            }
            if (this.IsDisposed) { return; }
            this.BeforeWindowClose();
            this.Close();
            this.Dispose();
        }
        /// <summary>
        /// Hook for subclasses; it runs just before Close while the window still exists.
        /// </summary>
        protected virtual void BeforeWindowClose() { }
        protected skControlBorder Button { get { return this.mButton; } }

        /// <summary>
        /// Computes the screen position from the parent's client origin. None uses posOnScreen as
        /// the offset from that origin and ignores parentOffset. Every other alignment ignores
        /// posOnScreen, places the box against the parent's edges or centre using this.Width and
        /// this.Height, then adds parentOffset. Example for Center: parent origin (100, 200),
        /// parent 400 by 300 and box 200 by 50 give (100 + 100, 200 + 125) = (200, 325).
        /// </summary>
        protected virtual void InitLoaction(System.Windows.Forms.Control parent, System.Drawing.Point parentOffset, System.Drawing.Point posOnScreen, skImageAlignment align)
        {
            Point offset = parent.PointToScreen(Point.Empty);

            switch (align)
            {
                case skImageAlignment.None:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + posOnScreen.X, offset.Y + posOnScreen.Y);
                    break;
                case skImageAlignment.TopLeft:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + 0 + parentOffset.X, offset.Y + 0 + parentOffset.Y);
                    break;
                case skImageAlignment.Top:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) / 2 + parentOffset.X, offset.Y + 0 + parentOffset.Y);
                    break;
                case skImageAlignment.TopRight:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) + parentOffset.X, offset.Y + 0 + parentOffset.Y);
                    break;
                case skImageAlignment.Left:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + 0 + parentOffset.X, offset.Y + (parent.Height - this.Height) / 2 + parentOffset.Y);
                    break;
                case skImageAlignment.Center:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) / 2 + parentOffset.X, offset.Y + (parent.Height - this.Height) / 2 + parentOffset.Y);
                    break;
                case skImageAlignment.Right:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) + parentOffset.X, offset.Y + (parent.Height - this.Height) / 2 + parentOffset.Y);
                    break;
                case skImageAlignment.BottomLeft:
                    this.StartPosition = FormStartPosition.Manual;
                    // The bottom alignments lift the box 20 pixels above the parent's bottom edge
                    // before adding parentOffset.
                    this.Location = new Point(offset.X + 0 + parentOffset.X, offset.Y + (parent.Height - this.Height) - 20 + parentOffset.Y);
                    break;
                case skImageAlignment.Bottom:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) / 2 + parentOffset.X, offset.Y + (parent.Height - this.Height) - 20 + parentOffset.Y);
                    break;
                case skImageAlignment.BottomRight:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X + (parent.Width - this.Width) + parentOffset.X, offset.Y + (parent.Height - this.Height) - 20 + parentOffset.Y);
                    break;
                default:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X, offset.Y);
                    break;
            }
        }


        /// <summary>
        /// Holds one box per control. An entry stays until the next show for that control replaces
        /// it or Close removes it.
        /// </summary>
        static Dictionary<Control, skSplashBox> infoDictionary = new Dictionary<Control, skSplashBox>();
        /// <summary>
        /// showTime is in seconds. A value of zero or less starts no timer, so the box stays until
        /// it is replaced or closed.
        /// </summary>
        static void show(String msg, Control superView, Point superViewOffset, Point posOnScreen, Double showTime = 3.0, skImageAlignment align = skImageAlignment.None, int maxWidth = -1, Padding? padding = null, Boolean topmost = false)
        {
            // Returns without showing anything when there is no control to anchor to.
            if (superView == null)
            {
                return;
            }
            Padding localPadding = (padding == null) ? new Padding(19, 10, 19, 10) : padding.Value;
            int localTopmost = topmost ? 1 : 0;
            // A top-most skiWiFormBorder forces top-most mode even when topmost is false.
            if (superView.TopLevelControl is skiWiFormBorder)
            {
                if (((skiWiFormBorder)(superView.TopLevelControl)).IsTopMost)
                {
                    localTopmost = 1;
                }
            }

            // A maxWidth of -1 means the control's width, minus the horizontal padding in top-most
            // mode. Example: a 400-pixel control with default padding gives 362 when top-most and
            // 400 otherwise.
            if (maxWidth == -1)
            {
                maxWidth = (localTopmost == 1) ? superView.Width - localPadding.Left - localPadding.Right : superView.Width;
            }

            IWin32Window windows = superView as IWin32Window;
            if (windows == null)
            {
                return;
            }
            skSplashBox box = null;
            // Any existing box for this control is stopped and dropped before the new one is
            // built, so messages never stack on one control.
            if (skSplashBox.infoDictionary.ContainsKey(superView))
            {
                box = skSplashBox.infoDictionary[superView];
                box.Stop();
                skSplashBox.infoDictionary.Remove(superView);
            }
            box = new skSplashBox();
            box.skShowTime = showTime;
            box.FormBorderStyle = FormBorderStyle.None;
            // Copies ShowIcon from the control's form, or turns it off when the control has no
            // form.
            box.ShowIcon = (superView.FindForm() == null) ? false : superView.FindForm().ShowIcon;
            box.ShowInTaskbar = false;
            box.TopMost = (localTopmost == 1) ? true : false; //非常重要！不然全局弹层会无效
            // The box is owned by the control's top-level form, or by nothing when the top-level
            // control is not a Form.
            box.Owner = superView.TopLevelControl as Form;
            skSplashBox.infoDictionary[superView] = box;

            // Reading box.Handle creates the window handle here, so text is measured with the
            // box's own device context.
            Graphics g = Graphics.FromHwnd(box.Handle);
            Size size = Size.Ceiling(g.MeasureString(msg, SystemFonts.DefaultFont));
            skSplit splitInfo = new skSplit(39, 26, 47, 40);
            // Short text shrinks the box. When the one-line width is below maxWidth, width becomes
            // that width plus the split's iLeft and iRight, capped at maxWidth; otherwise it stays
            // at maxWidth.
            int width = maxWidth;
            if (size.Width < maxWidth)
            {
                width = Math.Min(maxWidth, size.Width + splitInfo.iLeft + splitInfo.iRight);
            }

            // Re-measures with a wrapping width of width minus iLeft and iRight. Text that fit on
            // one line stays on one line, and longer text wraps at maxWidth minus those margins.
            SizeF strSize = g.MeasureString(msg, SystemFonts.DefaultFont, width - splitInfo.iLeft - splitInfo.iRight, new StringFormat(StringFormatFlags.NoFontFallback));
            g.Dispose();

            // Window width is the wrapped text width plus iLeft twice, plus iRight, plus 6 pixels.
            // Height is the text height plus iTop, iBottom and the vertical padding.
            box.Width = (int)Math.Ceiling(strSize.Width + splitInfo.iLeft + splitInfo.iLeft + splitInfo.iRight) + 6;
            box.Height = (int)Math.Ceiling(strSize.Height) + splitInfo.iTop + splitInfo.iBottom + localPadding.Top + localPadding.Bottom;

            // The background is stretched to the full box size. White text is centred horizontally
            // and starts iTop plus padding.Top from the top.
            Bitmap _images = new Bitmap(box.Width, box.Height);
            using (Graphics bmpG = Graphics.FromImage(_images))
            {
                bmpG.SmoothingMode = SmoothingMode.AntiAlias;
                bmpG.DrawImage(csImageSource.AlertDialogBackground, new Rectangle(0, 0, box.Width, box.Height));
                RectangleF textArea = new RectangleF((box.Width - strSize.Width) / 2, splitInfo.iTop + localPadding.Top, strSize.Width + 1, strSize.Height + 1);
                bmpG.DrawString(msg, SystemFonts.DefaultFont, Brushes.White, textArea, new StringFormat(StringFormatFlags.NoFontFallback));
            }
            box.BackgroundImage = _images;

            // Positioning must come after the sizing above, because the alignments use the box's
            // Width and Height.
            box.InitLoaction(superView, superViewOffset, posOnScreen, align);
            // Calls ShowWindow with command 1 and then Show, so the box is visible before its
            // timer starts.
            forbidMouseActive(box);

            if (box.mShowTime > 0)
            {
                // Converts seconds to milliseconds, so 3.0 gives 3000 ms; AutoReset false makes
                // the timer fire only once.
                box.mTimer = new System.Timers.Timer(box.mShowTime * 1000);
                box.mTimer.AutoReset = false;
                box.mTimer.Elapsed += box.OnTimedEvent;
                box.mTimer.Start();
            }
        }

        static void forbidMouseActive(skSplashBox box)
        {
            ShowWindow(new HandleRef(box, box.Handle), 1);
            box.Show();
        }
        /// <summary>
        /// Each public overload forwards to show with zero offsets where none are given. This one
        /// keeps the default 3 seconds and sets only topmost.
        /// </summary>
        public static void Show(String msg, Control superView, Boolean topmost)
        {
            skSplashBox.show(msg, superView, new Point(0, 0), new Point(0, 0), 3.0, skImageAlignment.None, -1, null, topmost);
        }
        public static void Show(String msg, Point posOnScreen, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, null, new Point(0, 0), posOnScreen, showTime, skImageAlignment.None, maxWidth);
        }
        public static void Show(String msg, Control superView, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, superView, new Point(0, 0), new Point(0, 0), showTime, skImageAlignment.None, maxWidth);
        }
        public static void Show(String msg, Control superView, Point superViewOffset, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, superView, superViewOffset, new Point(0, 0), showTime, skImageAlignment.None, maxWidth);
        }
        public static void Show(String msg, Control superView, Point superViewOffset, Padding padding, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, superView, superViewOffset, new Point(0, 0), showTime, skImageAlignment.None, maxWidth, padding);
        }
        public static void Show(String msg, Control superView, Point superViewOffset, Padding padding, Boolean topmost, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, superView, superViewOffset, new Point(0, 0), showTime, skImageAlignment.None, maxWidth, padding, topmost);
        }
        /// <summary>
        /// Aligns the box to the control with no extra offset.
        /// </summary>
        public static void Show(String msg, Control superView, skImageAlignment align, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBox.show(msg, superView, new Point(0, 0), new Point(0, 0), showTime, align, maxWidth);
        }
        /// <summary>
        /// Stops and removes the box for this control, if there is one. superView must be non-null,
        /// because the dictionary rejects null keys.
        /// </summary>
        public static void Close(Control superView)
        {
            if (infoDictionary.ContainsKey(superView))
            {
                skSplashBox box = infoDictionary[superView];
                box.Stop();
                infoDictionary.Remove(superView);
            }
        }
    }
}
