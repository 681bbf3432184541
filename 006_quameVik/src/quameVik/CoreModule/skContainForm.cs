/*
 * Serves as a base form that keeps a separate borderless backdrop window around itself: an
 * skTransparentForm drawn from skTransparentImage. SetTransparent closes any existing backdrop,
 * creates a new one enlarged by the width and height offsets, centers it on this form unless a
 * location is given, and shows it. Every move or resize while visible repeats this, so the
 * backdrop is rebuilt rather than moved. Closing the form closes the backdrop.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace quameVik.CoreModule
{
    public class skContainForm : Form
    {
        #region 字段

        /// <summary>
        /// 透明背景层的背景图
        /// </summary>
        protected Image mTransparentImage;

        /// <summary>
        /// 主窗体相对于透明背景层的宽度偏移量（主窗体为主，透明背景层为次，因为透明背景层需要一直显示，所以透明层的大小不能依赖于主窗体，主窗体的大小可以依赖透明层的大小）
        /// </summary>
        protected int mTransparentWidthOffest;

        /// <summary>
        /// 主窗体相对于透明背景层的高度偏移量
        /// </summary>
        protected int mTransparentHeightOffest;

        /// <summary>
        /// 主窗体相对于透明背景层的X坐标偏移量
        /// </summary>
        protected int mTransparentXOffest;

        /// <summary>
        /// 主窗体相对于透明背景层的Y坐标偏移量
        /// </summary>
        protected int mTransparentYOffest;

        /// <summary>
        /// The backdrop currently shown, or null; only SetTransparent creates it and
        /// CloseTransparent clears it.
        /// </summary>
        private skTransparentForm TransparentForm;

        private System.ComponentModel.IContainer components = null;
        #endregion

        #region 属性
        /// <summary>
        /// 针对支持透明消息通知栏部分的背景图（必须设置）
        /// </summary>
        public virtual Image skTransparentImage
        {
            get
            {
                return mTransparentImage;
            }
            set
            {
                mTransparentImage = value;
            }
        }

        /// <summary>
        /// 默认为0，透明背景层宽度在实际窗口上的偏移值
        /// </summary>
        public virtual int skTransparentWidthOffest
        {
            get
            {
                return mTransparentWidthOffest * 2;  // 宽度 = 两个偏移量
            }
            set
            {
                mTransparentWidthOffest = value;  //即左右两边偏移量一致
            }
        }

        /// <summary>
        /// 默认为0，透明背景层高度在实际窗口上的偏移值
        /// </summary>
        public virtual int skTransparentHeightOffest
        {
            get
            {
                return mTransparentHeightOffest;  // 高度 = 1个偏移量
            }
            set
            {
                mTransparentHeightOffest = value;
            }
        }

        /// <summary>
        /// 默认为0，透明背景层的X坐标在实际窗口上的偏移值
        /// </summary>
        public virtual int skTransparentXOffest
        {
            get
            {
                return mTransparentXOffest;
            }
            set
            {
                mTransparentXOffest = value;
            }
        }

        /// <summary>
        /// 默认为0，透明背景层的Y坐标在实际窗口上的偏移值
        /// </summary>
        public virtual int skTransparentYOffest
        {
            get
            {
                return mTransparentYOffest;
            }
            set
            {
                mTransparentYOffest = value;
            }
        }
        #endregion

        public skContainForm()
        { 
            
        }

        #region 公有方法
        /// <summary>
        /// 显示透明背景层
        /// </summary>
        /// <param name="formLocation">透明背景层的位置</param>
        public virtual void SetTransparent(Point? formLocation = null)
        {
            this.CloseTransparent();

            // The backdrop takes the image at creation; changing skTransparentImage later only
            // affects the next SetTransparent call.
            TransparentForm = new skTransparentForm(skTransparentImage);

            //如果需要调整透明背景与产品关联，需要设置
            TransparentForm.Width += skTransparentWidthOffest;
            TransparentForm.Height += skTransparentHeightOffest;

            Point formClientPoint;
            // With no location, the backdrop is centered on this form: a backdrop 20 pixels wider
            // and 10 taller than the form is placed 10 pixels left of and 5 above the form's
            // corner. Integer division rounds an odd difference toward zero.
            if (formLocation != null)
                formClientPoint = (Point)formLocation;
            else
                formClientPoint = new Point(this.Location.X - (TransparentForm.Width - this.Width) / 2, this.Location.Y - (TransparentForm.Height - this.Height) / 2);
            // Manual, or Show places the backdrop at the system's default location instead.
            TransparentForm.StartPosition = FormStartPosition.Manual;
            TransparentForm.Location = formClientPoint;
            // The backdrop draws its image in its own OnShown, at the location set here.
            TransparentForm.Show();
        }

        /// <summary>
        /// 关闭透明背景层
        /// </summary>
        public virtual void CloseTransparent()
        {
            // Does nothing when no backdrop exists or it is already disposed, so SetTransparent
            // can call it first every time.
            if (TransparentForm != null && !TransparentForm.IsDisposed)
            {
                TransparentForm.Close();
                TransparentForm.Dispose();
                TransparentForm = null;
            }
        }
        #endregion
        #region
        protected override void OnLocationChanged(EventArgs e)
        {
            // Only a visible form gets a backdrop, so moves and resizes made before the form is
            // shown do not open one.
            if (this.Visible)
            {
                SetTransparent();
            }

            base.OnLocationChanged(e);
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            if (this.Visible)
            {
                SetTransparent();
            }

            base.OnSizeChanged(e);
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // Closes the backdrop before the form's own closing handlers run, even if one of them
            // then cancels the close.
            this.CloseTransparent();
            base.OnFormClosing(e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.CloseTransparent();
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion
    }
}
