/*
 * Provides a borderless window, hidden from the taskbar and created with the layered extended
 * style, plus a helper that paints a 32-bit bitmap into such a window with per-pixel alpha. When
 * the form is first shown, it copies its background image into a Bitmap and passes it, with its
 * location and handle, to PerPixelAlphaBlend.SetBitmap. SetBitmap pushes the pixels through
 * UpdateLayeredWindow and frees its GDI resources in a finally block. The image is drawn only at
 * that point.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using quameVik.CoreModule.Interop;

namespace quameVik.CoreModule
{
    // 背景透明窗体（API分层窗体）
    public class skTransparentForm : Form
    {
        private const int WS_EX_LAYERED = 0x00080000;

        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 用于对窗体进行透明处理的背景图
        /// </summary>
        private Image mBackImage;

        /// <summary>
        /// 用于对窗体进行透明处理的背景图
        /// </summary>
        private Image BackImage
        {
            get { return this.mBackImage; }
            set { this.mBackImage = value; }
        }

        /// <summary>
        /// 背景透明窗体的构造函数
        /// </summary>
        /// <param name="backImage">用于对窗体进行透明处理的背景图</param>
        public skTransparentForm(Image backImage)
        {
            InitializeComponent();
            this.BackImage = backImage;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
        }

        protected override void OnShown(EventArgs e)
        {
            if (this.BackImage != null)
            {
                // Bitmap(Image) gives a 32-bit ARGB copy for SetBitmap; it is disposed right
                // after, as the window keeps the content passed to UpdateLayeredWindow.
                using (Bitmap bitmap = new Bitmap(this.BackImage))
                {
                    PerPixelAlphaBlend.SetBitmap(bitmap, this.Location.X, this.Location.Y, this.Handle);
                }
            }
            base.OnShown(e);
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // skTransparentForm
            // 
            this.BackColor = System.Drawing.Color.Transparent;
            this.ClientSize = new System.Drawing.Size(5, 5);
            this.ControlBox = false;
            this.DoubleBuffered = true;
            this.Name = "skTransparentForm";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.ResumeLayout(false);

        }

        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams createParams = base.CreateParams;
                // UpdateLayeredWindow fails on a window without WS_EX_LAYERED; adding it here sets
                // the style when the handle is created.
                createParams.ExStyle |= WS_EX_LAYERED;
                return createParams;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }
    }

    #region PerPixelAlphaBlend.cs
    /// <summary>
    /// apply 32 bit bitmap to window with per pixel alpha channel
    /// </summary>
    public static class PerPixelAlphaBlend
    {
        private const byte AC_SRC_OVER = 0x00;
        private const byte AC_SRC_ALPHA = 0x01;
        private const int ULW_ALPHA = 0x00000002;

        /// <summary>
        /// set the bitmap to the layered window
        /// </summary>
        /// <param name="bitmap">bitmap to apply to the specified layered window</param>
        /// <param name="left">left position</param>
        /// <param name="top">top position</param>
        /// <param name="handle">handle of the layered window</param>
        public static void SetBitmap(Bitmap bitmap, int left, int top, IntPtr handle)
        {
            // An opacity of 255 leaves each pixel's own alpha as it is.
            PerPixelAlphaBlend.SetBitmap(bitmap, 255, left, top, handle);
        }

        /// <summary>
        /// set the bitmap to the layered window
        /// </summary>
        /// <param name="bitmap">bitmap to apply to the specified layered window</param>
        /// <param name="opacity">opacity of the whole bitmap</param>
        /// <param name="left">left position</param>
        /// <param name="top">top position</param>
        /// <param name="handle">handle of the layered window</param>
        public static void SetBitmap(Bitmap bitmap, byte opacity, int left, int top, IntPtr handle)
        {
            IntPtr screenDc = NativeMethods.GetDC(IntPtr.Zero);
            IntPtr memDc = NativeMethods.CreateCompatibleDC(screenDc);
            IntPtr hBitmap = IntPtr.Zero;
            IntPtr oldBitmap = IntPtr.Zero;
            try
            {
                // A new GDI bitmap owned by this method; it is deleted in the finally block once
                // it has been deselected.
                hBitmap = bitmap.GetHbitmap(Color.FromArgb(0));
                // The previous bitmap of the memory DC is kept so it can be selected back before
                // DeleteObject, since GDI will not delete a bitmap that is still selected into a
                // DC.
                oldBitmap = NativeMethods.SelectObject(memDc, hBitmap);

                NativeMethods.SIZE size = new NativeMethods.SIZE(bitmap.Width, bitmap.Height);
                NativeMethods.POINT sourcePoint = new NativeMethods.POINT(0, 0);
                NativeMethods.POINT topPos = new NativeMethods.POINT(left, top);
                NativeMethods.BLENDFUNCTION blend = new NativeMethods.BLENDFUNCTION();
                blend.BlendOp = AC_SRC_OVER;
                blend.BlendFlags = 0;
                // The constant alpha scales every pixel's alpha: 255 keeps it, and 128 roughly
                // halves the opacity of the whole image.
                blend.SourceConstantAlpha = opacity;
                blend.AlphaFormat = AC_SRC_ALPHA;

                // ULW_ALPHA makes the call use the blend function; the colour key argument 0 is
                // not used without ULW_COLORKEY. The window is moved to topPos and sized to the
                // bitmap.
                NativeMethods.UpdateLayeredWindow(handle, screenDc, ref topPos, ref size, memDc, ref sourcePoint, 0, ref blend, ULW_ALPHA);
            }
            finally
            {
                // The screen DC came from GetDC with a null window, so it is released with a null
                // window.
                NativeMethods.ReleaseDC(IntPtr.Zero, screenDc);
                // When GetHbitmap failed, nothing was selected, so only the DCs are freed.
                if (hBitmap != IntPtr.Zero)
                {
                    NativeMethods.SelectObject(memDc, oldBitmap);
                    NativeMethods.DeleteObject(hBitmap);
                }
                NativeMethods.DeleteDC(memDc);
            }
        }
    }
    #endregion
}
