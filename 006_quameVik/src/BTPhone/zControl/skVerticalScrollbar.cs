/*
 * Provides a vertical counterpart of the scrollbar control as a WinForms UserControl, with
 * mThumbTop in place of a left offset and no orientation property. Its range, step and Value
 * properties read 0, ChannelColor reads Color.Empty, skBackgroundImage reads null and AutoSize
 * reads true, and the setters keep nothing. The paint and mouse overrides are empty and do not
 * call base, so no Paint or mouse events reach subscribers. Dispose is the one member with
 * behavior.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using quameVik.CoreModule;
namespace BTPhone.zControl
{
    public class skVerticalScrollbar : UserControl
    {
        private Timer mTimer;
        protected Color mChannelColor;
        private Image mBackgroundImage;
        private Image mThumbImage;
        protected int mLargeChange;
        protected int mSmallChange;
        protected int mMinimum;
        protected int mMaximum;
        protected int mValue;
        private int mClickPoint;
        private int mThumbLength;
        protected int mThumbTop;
        private int mThumbOffset;
        protected bool mAutoSize;
        private bool mThumbDown;
        private bool mThumbDragging;
        private skSplit mChannelSplit;
        private skSplit mThumbSplit;
        /// <summary>
        /// Public delegate fields, not events: outside code can replace them with = or call them
        /// directly, which an event declaration would forbid.
        /// </summary>
        public EventHandler ScrollChanged;
        public EventHandler ValueChanged;
        private IContainer components;
        public skVerticalScrollbar()
        {
        }
        public int LargeChange
        {
            get
            {
                return 0;
            }
            set
            {
            }
        }
        public int SmallChange
        {
            get
            {
                return 0;
            }
            set
            {
            }
        }
        public int Minimum
        {
            get
            {
                return 0;
            }
            set
            {
            }
        }
        public int Maximum
        {
            get
            {
                return 0;
            }
            set
            {
            }
        }
        public int Value
        {
            get
            {
                // Value reads 0 whatever was assigned, so a caller that sets Value = 5 and reads
                // it back gets 0.
                return 0;
            }
            set
            {
            }
        }
        public Color ChannelColor
        {
            get
            {
                return Color.Empty;
            }
            set
            {
            }
        }
        public override bool AutoSize
        {
            get
            {
                return true;
            }
            set
            {
            }
        }
        public Image skBackgroundImage
        {
            get
            {
                return null;
            }
            set
            {
            }
        }
        protected override void OnPaint(PaintEventArgs e)
        {
        }
        protected override void OnMouseDown(MouseEventArgs e)
        {
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
        }
        private void MoveThumb(int position)
        {
        }
        private void ScrollStep(bool forward)
        {
        }
        private void OnTimerTick(object sender, EventArgs e)
        {
        }
        private T Pick<T>(T first, T second)
        {
			// default(T) is returned for any arguments, giving null for Image and 0 for int.
			return default(T);
        }
        private int GetThumbLength()
        {
			return default(int);
        }
        protected override void Dispose(bool disposing)
        {
            // Managed cleanup happens only when disposing is true. components is checked for null
            // since nothing in the class assigns it, and base.Dispose runs in every case.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        private void InitializeComponent()
        {
        }
    }
}
