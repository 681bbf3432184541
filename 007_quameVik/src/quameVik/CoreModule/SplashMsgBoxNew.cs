/*
 * Shows a short-lived message as a per-pixel-alpha layered window, with at most one per control.
 * skSplashBoxNew.show measures the text with DPI correction and sizes the box from the text,
 * padding and split margins. It then draws a background image and a text layer from
 * drawSplashImage into one 32-bit ARGB bitmap, positions the box and hands the bitmap to
 * skTransparentForm.SetPngBackground. That method and OnShown send the pixels through
 * PerPixelAlphaBlend.SetBitmap, which selects the bitmap into a memory DC and calls
 * UpdateLayeredWindow from the Win32 declarations. A one-shot timer returns to the UI thread to
 * close the box, and a static dictionary keyed by control lets Hide or a newer message remove it
 * first.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Timers;
using System.Runtime.InteropServices;
using System.Drawing.Drawing2D;
using quameVik.CoreModule.Interop;

namespace quameVik.CoreModule
{
    public class skSplashBoxNew: skTransparentForm
    {
        protected Double mShowTime;
        protected Boolean mAutoClose;
        protected System.Timers.Timer mTimer;

        [DllImport("user32.dll")]
        static extern bool ShowWindow(HandleRef hWnd, int nCmdShow);

        /// <summary>
        /// The control this box was shown for; show sets it right after creating the box.
        /// </summary>
        public Control SuperView { get; set; } = null;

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
        /// Elapsed runs on a thread-pool thread, so Stop is posted to the UI thread.
        /// </summary>
        private void OnTimedEvent(Object sender, ElapsedEventArgs e)
        {
            this.BeginInvoke(new MethodInvoker(delegate ()
            {
                this.Stop();
            }));
        }

        /// <summary>
        /// Stops the timer before closing so it cannot fire on a disposed box. The IsDisposed check
        /// makes a second call return without effect, for example Hide after the timer has already
        /// closed the box.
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
        protected virtual void BeforeWindowClose() { }
        protected override void OnClosing(CancelEventArgs e)
        {
            base.OnClosing(e);
        }
        /// <summary>
        /// Places the box like skSplashBox except at the bottom. There parentOffset.Y is
        /// subtracted, so a positive value lifts the box above the parent's bottom edge, and there
        /// is no fixed 20-pixel lift. Example for Bottom: parent 400 by 300 at screen (100, 200),
        /// box 200 by 60 and parentOffset (0, 20) give (100 + 100, 200 + 240 - 20) = (200, 420).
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
                    this.Location = new Point(offset.X+ 0 + parentOffset.X, offset.Y + (parent.Height - this.Height) - parentOffset.Y);
                    break;
                case skImageAlignment.Bottom:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X+ (parent.Width - this.Width) / 2 + parentOffset.X, offset.Y + (parent.Height - this.Height) - parentOffset.Y);
                    break;
                case skImageAlignment.BottomRight:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X+ (parent.Width - this.Width) + parentOffset.X, offset.Y + (parent.Height - this.Height) - parentOffset.Y);
                    break;
                default:
                    this.StartPosition = FormStartPosition.Manual;
                    this.Location = new Point(offset.X, offset.Y);
                    break;
            }
        }

        /// <summary>
        /// Holds the current box for each control. show replaces an entry and Hide removes it; a
        /// box closed by its timer stays listed until one of those happens.
        /// </summary>
        static Dictionary<Control, skSplashBoxNew> infoDictionary = new Dictionary<Control, skSplashBoxNew>();
        /// <summary>
        /// Returns early when superView is null. Without info, defaults are built from msg and the
        /// system font. With info, its padding, split, ShowTime and TopMost are used, and maxWidth
        /// is left as passed.
        /// </summary>
        static void show(String msg, Control superView, Point superViewOffset, Point posOnScreen, Double showTime = 3.0, skImageAlignment align = skImageAlignment.None, int maxWidth = -1, skSplashInfo info = null)
        {
            if (superView == null)
            {
                return;
            }
            Padding padding = (info == null) ? new Padding(19, 19, 19, 21) : info.Padding;
            // Top-most comes from info, or from a top-most skiWiFormBorder that owns the control;
            // without info it starts off.
            int localTopmost = (info == null) ? 0 : info.TopMost ? 1 : 0;
            if (superView.TopLevelControl is skiWiFormBorder)
            {
                if (((skiWiFormBorder)(superView.TopLevelControl)).IsTopMost)
                {
                    localTopmost = 1;
                }
            }

            // Only the path without info turns -1 into the control's width, less the horizontal
            // padding when top-most. With info, a negative maxWidth stays negative and the text
            // width is used unclamped below.
            if (info == null)
            {
                if (maxWidth == -1)
                {
                    maxWidth = (localTopmost == 1) ? superView.Width - padding.Left - padding.Right : superView.Width;
                }
            }

            skSplit splitInfo = (info == null) ? new skSplit(39, 26, 47, 40) : info.skSplit;

            IWin32Window windows = superView as IWin32Window;
            if (windows == null)
            {
                return;
            }
            skSplashBoxNew box = null;
            // Stops and drops any earlier box for this control before building the new one.
            if (skSplashBoxNew.infoDictionary.ContainsKey(superView))
            {
                box = skSplashBoxNew.infoDictionary[superView];
                box.Stop();
                skSplashBoxNew.infoDictionary.Remove(superView);
            }

            box = new skSplashBoxNew();
            // Builds a settings object from msg with the default font, a transparent background
            // and the same split and padding used for sizing.
            if (info == null)
            {
                info = new skSplashInfo();
                info.skSplit = splitInfo;
                info.Padding = new Padding(19, 19, 19, 21);
                info.skBackgroundColor = Color.Transparent;
                info.skText = msg;
                info.skTextFont = SystemFonts.DefaultFont;
            }
            box.SuperView = superView;
            // A positive info.ShowTime in milliseconds overrides showTime in seconds. Example:
            // 2500 becomes 2.5, and the timer below runs for 2500 ms.
            box.skShowTime = info.ShowTime > 0 ? info.ShowTime / 1000d : showTime;
            box.ShowIcon = (superView.FindForm() == null) ? false : superView.FindForm().ShowIcon;
            box.ShowInTaskbar = false;
            box.TopMost = (localTopmost == 1) ? true : false; //非常重要，因为有的情况下，parentForm的topmost是true，但因为app边框是arp，窗口不是真正的topmost（可通过获得y窗口判断）
            box.Owner = superView.TopLevelControl as Form;
            // Only a fully opaque colour replaces BackColor; the default Transparent has alpha 0
            // and is skipped. BackColor is also the fill colour that SetCustomGraphics uses.
            if (info.skBackgroundColor.A == 255)
            {
                box.BackColor = info.skBackgroundColor;
            }
            skSplashBoxNew.infoDictionary[superView] = box;

            // Without a custom image, the built-in notice background is used with its own 60/36
            // split. The sizing below still uses splitInfo, not this split.
            if (info.skBackgroundImage == null)
            {
                box.TransparentImage = csImageSource.MsgNoticeBg;
                box.TransparentImageSplit = new skSplit(60, 36, 60, 36);
            }
            else
            {
                box.TransparentImage = info.skBackgroundImage;
                box.TransparentImageSplit = info.skSplit;
            }

            // Scale factor relative to 96 DPI; at 144 DPI it is 1.5 on each axis.
            PointF GrahpicsScale;
            using (Graphics scaleGraphics = superView.CreateGraphics())
            {
                GrahpicsScale = new PointF(scaleGraphics.DpiX / 96f, scaleGraphics.DpiY / 96f);
            }

            Size textSize = Size.Empty;
            // MeasureString results are divided by the scale to get 96-DPI units, so 150 pixels at
            // scale 1.5 becomes 100. The isApple path uses TextRenderer.MeasureText without
            // scaling. The trailing space adds slack, and info.skTextFont must be non-null here.
            // When info is passed in, msg is measured but drawSplashImage draws info.skText.
            if (!DrawHelper.isApple)
            {
                textSize.Width = (int)Math.Ceiling(superView.CreateGraphics().MeasureString(msg + " ", info.skTextFont).Width / GrahpicsScale.X);
                textSize.Height = (int)Math.Ceiling(superView.CreateGraphics().MeasureString(msg + " ", info.skTextFont).Height / GrahpicsScale.Y);
            } else
            {
                textSize = TextRenderer.MeasureText(msg + " ", info.skTextFont);
            }
            // Uses the measured width unless maxWidth is non-negative and no larger than it.
            // Example: text 250 with maxWidth 200 gives 200; with maxWidth -1 it gives 250.
            int width = maxWidth;
            if (maxWidth < 0 || textSize.Width < maxWidth)
            {
                width = textSize.Width;
            }

            // Box size is the content plus the split margins, with padding added to the height
            // only. It is then grown to at least the background image's own size, so stretching
            // the image never shrinks it.
            box.Width = width + splitInfo.iLeft + splitInfo.iRight;
            box.Height = textSize.Height + splitInfo.iTop + splitInfo.iBottom + padding.Top + padding.Bottom;
            box.Width = Math.Max(box.Width, box.TransparentImage.Width);
            box.Height = Math.Max(box.Height, box.TransparentImage.Height);

            // Writes a line to the console on each mouse move over the box.
            box.MouseMove += (se, e) =>
            {
                Console.WriteLine("SplashInfoWindow.OnMouseMove");
            };


            // Draws the text layer into a rectangle inset by padding. The background is then
            // stretched to the box size and the text layer drawn over it at the origin, and the
            // result replaces TransparentImage. The format must be Format32bppArgb, because
            // SetBitmap rejects any other.
            Image _images = skSplashBoxNew.drawSplashImage(new Size(box.Width, box.Height), new Rectangle(new Point(padding.Left, padding.Top), new Size(box.Width - padding.Left - padding.Right, box.Height - padding.Top- padding.Bottom)), info, skMouseState.Normal);
            Bitmap surface = new Bitmap(box.Width, box.Height, PixelFormat.Format32bppArgb);
            using (Graphics surfaceGraphics = Graphics.FromImage(surface))
            {
                surfaceGraphics.DrawImage(box.TransparentImage, new Rectangle(0, 0, box.Width, box.Height));
                surfaceGraphics.DrawImage(_images, new Point(0, 0));
            }
            box.TransparentImage = surface;

            // Order matters: the size is set above, the position here, and only then
            // SetPngBackground, because it passes this.Left and this.Top to UpdateLayeredWindow
            // along with the bitmap.
            box.InitLoaction(superView, superViewOffset, posOnScreen, align);
            box.SetPngBackground();
            // Calls ShowWindow with command 1 and then Show. OnShown sends TransparentImage to the
            // layered window again at the final location.
            forbidMouseActive(box);

            // Converts seconds to milliseconds and fires once. A time of zero or less leaves the
            // box up until it is replaced or hidden.
            if (box.mShowTime > 0)
            {
                box.mTimer = new System.Timers.Timer(box.mShowTime * 1000);
                box.mTimer.AutoReset = false;
                box.mTimer.Elapsed += box.OnTimedEvent;
                box.mTimer.Start();
            }
        }

        /// <summary>
        /// Renders only the text onto a transparent bitmap one pixel wider than the box. textSize
        /// is measured against the whole image size, and localTop centres it vertically in
        /// boxMainRect. X positions use info.Padding.Left, which show makes equal to boxMainRect's
        /// left edge.
        /// </summary>
        static Image drawSplashImage(Size imageSize, Rectangle boxMainRect, skSplashInfo info, skMouseState mouseState)
        {
            Bitmap _images = new Bitmap(imageSize.Width+1, imageSize.Height);
            Graphics bmpG = Graphics.FromImage(_images);
            bmpG.Clear(Color.Transparent);
            bmpG.SmoothingMode = SmoothingMode.AntiAlias;
            String text = info.skText;
            Font font = info.skTextFont;
            StringFormat stringFormat;

            // With word wrap the text can break across lines. Otherwise it stays on one line and
            // may overflow the layout rectangle without being clipped.
            if (info.IsWordWrap)
            {
                stringFormat = new StringFormat(StringFormatFlags.NoFontFallback);
            }
            else
            {
                stringFormat = new StringFormat(StringFormatFlags.NoClip | StringFormatFlags.NoFontFallback | StringFormatFlags.NoWrap);
            }
            Size textSize = TextRenderer.MeasureText(text, info.skTextFont, imageSize);
            int localTop = (boxMainRect.Height - textSize.Height) / 2;

            // With the default LineSpacing of 15, App.DrawText receives the text at the centred
            // top, the rectangle's width and height, skTextAlign and the spacing.
            if (info.LineSpacing > 0) //开启行间距
            {
                Rectangle drawArea = new Rectangle(info.Padding.Left, localTop, boxMainRect.Width, boxMainRect.Height);
                App.DrawText(bmpG, text, info.skTextFont, info.skTextColor, info.IsWordWrap, drawArea, info.skTextAlign, info.LineSpacing);
            }
            else
            {
                // Picks the row from the alignment. Bottom rows end info.Padding.Bottom above
                // boxMainRect's bottom, Middle rows use (boxMainRect.Height - textSize.Height) /
                // 2, and Top rows start at info.Padding.Top. Horizontally, only BottomCenter
                // centres by width; the rest start at info.Padding.Left and span
                // boxMainRect.Width. Example: MiddleLeft with a rectangle 60 high and text 20 high
                // draws at y 20.
                switch (info.skTextAlign)
                {
                    case ContentAlignment.BottomLeft:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, boxMainRect.Height - info.Padding.Bottom - textSize.Height, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.BottomCenter:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle((boxMainRect.Width - textSize.Width) / 2, boxMainRect.Height - info.Padding.Bottom - textSize.Height, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.BottomRight:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, boxMainRect.Height - info.Padding.Bottom - textSize.Height, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.MiddleLeft:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, (boxMainRect.Height - textSize.Height) / 2, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.MiddleCenter:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, (boxMainRect.Height - textSize.Height) / 2, boxMainRect.Width, textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.MiddleRight:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, (boxMainRect.Height - textSize.Height) / 2, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.TopLeft:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, info.Padding.Top, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.TopCenter:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, info.Padding.Top, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    case ContentAlignment.TopRight:
                        bmpG.DrawString(text, font, new SolidBrush(info.skTextColor), new Rectangle(info.Padding.Left, info.Padding.Top, boxMainRect.Width , textSize.Height), stringFormat);
                        break;
                    // Draws nothing for values outside the nine ContentAlignment members.
                    default:
                        break;
                }
            }

            return _images;
        }
        /// <summary>
        /// Calls ShowWindow with command 1 before the regular Show.
        /// </summary>
        static void forbidMouseActive(Form win)
        {
            ShowWindow(new HandleRef(win, win.Handle), 1);
            win.Show();
        }
        public static void Show(String msg, Point posOnScreen, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBoxNew.show(msg, null, new Point(0, 0), posOnScreen, showTime, skImageAlignment.None, maxWidth);
        }
        public static void Show(String msg, Control superView, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBoxNew.show(msg, superView, new Point(0, 0), new Point(0, 0), showTime, skImageAlignment.None, maxWidth);
        }
        public static void Show(String msg, Control superView, Point superViewOffset, Double showTime = 3.0, int maxWidth = -1, skSplashInfo info = null)
        {
            skSplashBoxNew.show(msg, superView, superViewOffset, new Point(0, 0), showTime, skImageAlignment.None, maxWidth, info);
        }
        /// <summary>
        /// Passes the given alignment with posOnScreen at zero, so None places the box at the
        /// control's client origin.
        /// </summary>
        public static void Show(String msg, Control superView, Point superViewOffset, Double showTime = 3.0, skImageAlignment align = skImageAlignment.None, int maxWidth = -1, skSplashInfo info = null)
        {
            skSplashBoxNew.show(msg, superView, superViewOffset, new Point(0, 0), showTime, align, maxWidth, info);
        }
        /// <summary>
        /// Takes the text and alignment from info. With alignment None the box goes to the
        /// control's client origin, since posOnScreen is zero.
        /// </summary>
        public static void Show(skSplashInfo info, Control superView, Point superViewOffset, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBoxNew.show(info.skText, superView, superViewOffset, new Point(0, 0), showTime, info.skLocationAlignment, maxWidth, info);
        }
        public static void Show(String msg, Control superView, Point superViewOffset, Point posOnScreen, Double showTime = 3.0, int maxWidth = -1, skSplashInfo info = null)
        {
            skSplashBoxNew.show(msg, superView, superViewOffset, posOnScreen, showTime, skImageAlignment.None, maxWidth, info);
        }
        /// <summary>
        /// Like the overload above but with posOnScreen, which matters only when
        /// info.skLocationAlignment is None.
        /// </summary>
        public static void Show(skSplashInfo info, Control superView, Point superViewOffset, Point posOnScreen, Double showTime = 3.0, int maxWidth = -1)
        {
            skSplashBoxNew.show(info.skText, superView, superViewOffset, posOnScreen, showTime, info.skLocationAlignment, maxWidth, info);
        }
        /// <summary>
        /// Stops and removes the box for this control. superView must be non-null for the
        /// dictionary lookup.
        /// </summary>
        public static void Hide(Control superView)
        {
            if (infoDictionary.ContainsKey(superView))
            {
                skSplashBoxNew box = infoDictionary[superView];
                box.Stop();
                infoDictionary.Remove(superView);
            }
        }
    }

    /// <summary>
    /// A borderless form whose pixels come from TransparentImage through UpdateLayeredWindow rather
    /// than normal painting. Callers set the image and size, position the form, then call
    /// SetPngBackground; OnShown sends the image once more when the form appears.
    /// </summary>
    public class skTransparentForm : Form
    {
        private skSplit _TransparentImageSplit;
        private Image _BackgroundImage;
        private System.ComponentModel.IContainer components = null;

        public skSplit TransparentImageSplit
        {
            get
            {
                return _TransparentImageSplit;
            }

            set
            {
                _TransparentImageSplit = value;
            }
        }

        public Image TransparentImage
        {
            get
            {
                return _BackgroundImage;
            }

            set
            {
                _BackgroundImage = value;
            }
        }

        public skTransparentForm()
        {
            InitializeComponent();
        }
        public skTransparentForm(Image backImage)
        {
            InitializeComponent();
            this.TransparentImage = backImage;
        }
        public skTransparentForm(Image backImage, skSplit imageSplit)
        {
            InitializeComponent();
            this.TransparentImage = backImage;
            this.TransparentImageSplit = imageSplit;
        }

        /// <summary>
        /// Returns without change when there is no image. Otherwise it builds a form-sized 32-bit
        /// ARGB bitmap: clears it to transparent, fills the path first when both path and brush are
        /// given, stretches the image over it, and sends it at the form's current Left and Top.
        /// </summary>
        public void SetPngBackground(GraphicsPath graphicsPath = null, Brush color = null)
        {
            if (this.TransparentImage == null)
            {
                return;
            }
            using (Bitmap bitmap = new Bitmap(this.Width, this.Height, PixelFormat.Format32bppArgb))
            {
                using (Graphics g = Graphics.FromImage(bitmap))
                {
                    g.Clear(Color.Transparent);
                    g.SmoothingMode = SmoothingMode.AntiAlias;
                    if (graphicsPath != null && color != null)
                    {
                        g.FillPath(color, graphicsPath);
                    }
                    g.DrawImage(this.TransparentImage, new Rectangle(0, 0, this.Width, this.Height));
                }
                PerPixelAlphaBlend.SetBitmap(bitmap, this.Left, this.Top, this.Handle);
            }
        }

        public void SetPngBackground(skBorderRadius borderRadius, Padding transparentImagePadding, Brush topLeftColor, Brush topRightColor, Brush bottomLeftColor, Brush bottomRightColor)
        {
            SetPngBackground(null, topLeftColor);
        }

        /// <summary>
        /// Repaints the backdrop with the shape filled in under the image (no shape: the image
        /// alone).
        /// </summary>
        public void SetCustomGraphics(GraphicsPath graphicsPath)
        {
            // The fill brush uses the form's BackColor, which skSplashBoxNew.show changes only for
            // opaque background colours.
            SetPngBackground(graphicsPath, graphicsPath == null ? null : new SolidBrush(this.BackColor));
        }

        /// <summary>
        /// Sends a copy of TransparentImage at the form's Location. The copy has the image's own
        /// size, not the form's, and is disposed right after.
        /// </summary>
        protected override void OnShown(EventArgs e)
        {
            if (this.TransparentImage != null)
            {
                using (Bitmap bitmap = new Bitmap(this.TransparentImage))
                {
                    PerPixelAlphaBlend.SetBitmap(bitmap, this.Location.X, this.Location.Y, this.Handle);
                }
            }
            base.OnShown(e);
        }

        /// <summary>
        /// Adds the extended style bit 0x00080000 to the window's creation parameters, so it is
        /// already set when the handle is created.
        /// </summary>
        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams param = base.CreateParams;
                param.ExStyle |= 0x00080000;
                return param;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-style setup: a 258 by 123 client area with no border and no minimize or
        /// maximize box; show later sets the real size.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // skTransparentForm
            // 
            this.ClientSize = new System.Drawing.Size(258, 123);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "skTransparentForm";

            this.ResumeLayout(false);
        }
    }
    /// <summary>
    /// Wraps UpdateLayeredWindow to give a layered window the pixels, per-pixel alpha and screen
    /// position of a bitmap.
    /// </summary>
    public static class PerPixelAlphaBlend
    {
        /// <summary>
        /// PNG透明显示
        /// </summary>
        /// <param name="bitmap">PNG图片转换而来的Image</param>
        /// <param name="left">窗体左边缘位置</param>
        /// <param name="top">窗体上边缘距屏幕顶端距离</param>
        /// <param name="handle">要显示PNG图片的窗体句柄</param>
        public static void SetBitmap(Bitmap bitmap, int left, int top, IntPtr handle)
        {
            // Uses full constant opacity, 255, so only each pixel's own alpha makes parts
            // transparent.
            SetBitmap(bitmap, 255, left, top, handle);
        }

        /// <summary>
        /// PNG透明显示
        /// </summary>
        /// <param name="bitmap">PNG图片转换而来的Image</param>
        /// <param name="opacity">不透明度</param>
        /// <param name="left">窗体左边缘位置</param>
        /// <param name="top">窗体上边缘距屏幕顶端距离</param>
        /// <param name="handle">要显示PNG图片的窗体句柄</param>
        public static void SetBitmap(Bitmap bitmap, byte opacity, int left, int top, IntPtr handle)
        {
            // Any other pixel format throws ApplicationException before any GDI handle is taken.
            if (bitmap.PixelFormat != PixelFormat.Format32bppArgb)
                throw new ApplicationException("图片必须是32位带Alhpa通道的图片。");

            IntPtr oldBits = IntPtr.Zero;
            // Gets a screen DC and a compatible memory DC; the finally block frees both whatever
            // happens in between.
            IntPtr screenDC = Win32.GetDC(IntPtr.Zero);
            IntPtr hBitmap = IntPtr.Zero;
            IntPtr memDc = Win32.CreateCompatibleDC(screenDC);

            try
            {
                Win32.POINT topLoc = new Win32.POINT(left, top);
                Win32.SIZE bitMapSize = new Win32.SIZE(bitmap.Width, bitmap.Height);
                Win32.BLENDFUNCTION blendFunc = new Win32.BLENDFUNCTION();

                Win32.POINT srcLoc = new Win32.POINT(0, 0);

                // Creates a GDI bitmap handle owned by this method; the finally block deletes it.
                hBitmap = bitmap.GetHbitmap(Color.FromArgb(0));

                // Keeps the object that was previously selected into memDc, so it can be put back
                // before the bitmap is deleted.
                oldBits = Win32.SelectObject(memDc, hBitmap);

                blendFunc.BlendOp = 0; //AC_SRC_OVER
                blendFunc.BlendFlags = 0;
                blendFunc.SourceConstantAlpha = opacity;
                blendFunc.AlphaFormat = 1; //AC_SRC_ALPHA

                // Moves the window to (left, top), sizes it to the bitmap and copies its pixels
                // from memDc starting at (0, 0).
                Win32.UpdateLayeredWindow(handle, screenDC, ref topLoc, ref bitMapSize, memDc,
                                  ref srcLoc, 0, ref blendFunc, 0x02); //ULW_ALPHA
            }
            finally
            {
                // GDI deletes a bitmap only while it is not selected into a DC, so the old object
                // is restored first. The memory DC is then deleted and the screen DC released.
                if (hBitmap != IntPtr.Zero)
                {
                    Win32.SelectObject(memDc, oldBits);
                    Win32.DeleteObject(hBitmap);
                }
                Win32.DeleteDC(memDc);
                Win32.ReleaseDC(IntPtr.Zero, screenDC);
            }
        }
    }
}
namespace quameVik.CoreModule.Interop
{
    /// <summary>
    /// Native declarations for the layered-window call. The structs use sequential layout, so they
    /// marshal field by field in declared order.
    /// </summary>
    class Win32
    {
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        struct ARGB
        {
            public byte Blue;
            public byte Green;
            public byte Red;
            public byte Alpha;
        }

        /// <summary>
        /// Pack = 1 keeps the four bytes in order with no padding, four bytes in total.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, Pack = 1)]
        public struct BLENDFUNCTION
        {
            public byte BlendOp;
            public byte BlendFlags;
            public byte SourceConstantAlpha;
            public byte AlphaFormat;
        }

        /// <summary>
        /// Two 32-bit ints, x then y, passed by reference as window and source positions.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        public struct POINT
        {
            public int x;
            public int y;
            public POINT(int x, int y)
            {
                this.x = x;
                this.y = y;
            }
        }

        [StructLayout(LayoutKind.Sequential)]
        public struct SIZE
        {
            public int cx;
            public int cy;
            public SIZE(int cx, int cy)
            {
                this.cx = cx;
                this.cy = cy;
            }
        }

        // GDI functions

        [DllImport("gdi32.dll", ExactSpelling = true, SetLastError = true)]
        public static extern IntPtr CreateCompatibleDC(IntPtr hDC);

        /// <summary>
        /// ExactSpelling makes the marshaller look up the entry point by exactly this name.
        /// SetLastError keeps the Win32 error code available through Marshal.GetLastWin32Error.
        /// </summary>
        [DllImport("gdi32.dll", ExactSpelling = true, SetLastError = true)]
        public static extern bool DeleteDC(IntPtr hdc);
        [DllImport("gdi32.dll", ExactSpelling = true)]
        public static extern IntPtr SelectObject(IntPtr hDC, IntPtr hObject);
        [DllImport("gdi32.dll", ExactSpelling = true, SetLastError = true)]
        public static extern bool DeleteObject(IntPtr hObject);
        [DllImport("user32.dll", ExactSpelling = true, SetLastError = true)]
        public static extern IntPtr GetDC(IntPtr hWnd);

        [DllImport("user32.dll", ExactSpelling = true)]
        public static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

        // layered windows API funtions
        [DllImport("user32.dll", ExactSpelling = true, SetLastError = true)]
        public static extern bool UpdateLayeredWindow(IntPtr hwnd, IntPtr hdcDst, ref POINT pptDst, ref SIZE psize, IntPtr hdcSrc, ref POINT pprSrc, int crKey, ref BLENDFUNCTION pblend, int dwFlags);
    }
}
