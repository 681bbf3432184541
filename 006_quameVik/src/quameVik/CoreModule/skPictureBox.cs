/*
 * Paints an image inside a bordered control. SizeMode decides where it goes, through
 * GetImageRectangle, and the result is shifted by Padding. Setting Image or SizeMode triggers a
 * repaint, and adding or removing a child control clears the image.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    //图片显示控件
    public class skPictureBox : skControlBorder, ISupportInitialize
    {
        public Image Image
        {
            get { return mImage; } 
            set { mImage = value; Invalidate(); }
        }

        private Image mImage = null;

        /// <summary>
        /// The location, kept inside the parent's client area when set.
        /// </summary>
        public Point LocationWithFormBounds
        {
            // Clamps to the parent's client area. For example, with a parent width of 300, a
            // control width of 100 and X 250, X becomes 200. A control wider than its parent ends
            // up at 0.
            get { return Location; }
            set
            {
                Point pos = value;
                if (Parent != null)
                {
                    pos.X = Math.Max(0, Math.Min(pos.X, Parent.ClientSize.Width - Width));
                    pos.Y = Math.Max(0, Math.Min(pos.Y, Parent.ClientSize.Height - Height));
                }
                Location = pos;
            }
        }

        private PictureBoxSizeMode mSizeMode = PictureBoxSizeMode.Normal;
        public PictureBoxSizeMode SizeMode
        {
            get { return mSizeMode; }
            set { mSizeMode = value; Invalidate(); }
        }

        /// <summary>
        /// Adding or removing any child control sets Image to null, which also repaints.
        /// </summary>
        void skPictureBox_ControlAdded(Object sender, EventArgs e)
        {
            Image = null;
        }

        void skPictureBox_ControlRemoved(Object sender, EventArgs e)
        {
            Image = null;
        }

        /// <summary>
        /// Called only when an image is set. Any mode without a case of its own, Normal and
        /// StretchImage included, fills the whole control.
        /// </summary>
        Rectangle GetImageRectangle(PictureBoxSizeMode sizeMode)
        {
            switch (sizeMode)
            {
                case PictureBoxSizeMode.AutoSize: return new Rectangle(0, 0, mImage.Width, mImage.Height);
                case PictureBoxSizeMode.CenterImage: return new Rectangle(
                    Width / 2 - Image.Width / 2,
                    Height / 2 - mImage.Height / 2,
                    mImage.Width, mImage.Height);
                case PictureBoxSizeMode.Zoom:
                    {
                        // Zoom fits the image to whichever side is relatively longer. For example,
                        // a 400x100 image in a 200x100 control gives 2 > 1, so the result is (0,
                        // 25, 200, 50).
                        if(
                            (float)mImage.Width / Width > (float)mImage.Height / Height)
                        return new Rectangle(
                            0, Height / 2 - mImage.Height * Width / mImage.Width / 2,
                            Width, mImage.Height*Width/ mImage.Width);
                        else return new Rectangle(
                            Width / 2 - mImage.Width * Height / mImage.Height / 2, 0,
                            mImage.Width*Height/ mImage.Height, Height);
                    }
            }
            return new Rectangle(0, 0, Width, Height);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (mImage == null) return;

            Graphics g = e.Graphics;
            Rectangle rectangle = GetImageRectangle(mSizeMode);
            // Padding shifts the image but does not shrink it.
            rectangle = new Rectangle(rectangle.Left + Padding.Left, rectangle.Top + Padding.Top, rectangle.Width, rectangle.Height);
            g.DrawImage(mImage, rectangle, new Rectangle(0, 0, Image.Width, Image.Height), GraphicsUnit.Pixel);
        }

        /// <summary>
        /// BeginInit and EndInit are empty, so designer initialisation has no effect on this
        /// control.
        /// </summary>
        public void BeginInit()
        {
        }
        public void EndInit()
        {
        }

        public skPictureBox()
        {
            this.ControlAdded += skPictureBox_ControlAdded;
            this.ControlRemoved += skPictureBox_ControlRemoved;
        }
    }
}
