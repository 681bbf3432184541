/*
 * Provides a WinForms UserControl whose scrollbar-style properties report fixed values. Horizontal
 * and AutoSize read true; LargeChange, SmallChange, Minimum, Maximum and Value read 0;
 * ChannelColor reads Color.Empty; skBackgroundImage reads null. Every setter keeps nothing. The
 * paint and mouse overrides have empty bodies and skip the base calls, so the control raises no
 * Paint or mouse events of its own to subscribers. Only Dispose carries logic: it releases the
 * components container when one is present, then lets the base class clean up.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using quameVik.CoreModule;
namespace BTPhone.zControl
{
    public class skScrollbar : UserControl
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
        protected bool mHorizontal;
        private int mClickPoint;
        private int mThumbLength;
        protected int mThumbLeft;
        private int mThumbOffset;
        protected bool mAutoSize;
        private bool mThumbDown;
        private bool mThumbDragging;
        private skSplit mChannelSplit;
        private skSplit mThumbSplit;
        /// <summary>
        /// These are public delegate fields rather than events, so any caller can overwrite the
        /// whole handler list with = or invoke it directly.
        /// </summary>
        public EventHandler ScrollChanged;
        public EventHandler ValueChanged;
        private IContainer components;
        public skScrollbar()
        {
        }
        public bool Horizontal
        {
            get
            {
                return true;
            }
            set
            {
            }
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
        /// <summary>
        /// Overriding AutoSize means reads never reach Control.AutoSize; the getter answers true
        /// and assignments are dropped, so layout or designer code reading this property sees true.
        /// </summary>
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
        /// <summary>
        /// Returns default(T) whatever is passed in, which is null for a reference type such as
        /// Image and 0 for int.
        /// </summary>
        private T Pick<T>(T first, T second)
        {
			return default(T);
        }
        private int GetThumbLength()
        {
			return default(int);
        }
        protected override void Dispose(bool disposing)
        {
            // disposing is true only for an explicit Dispose call, not for finalization. The null
            // check matters because neither the constructor nor InitializeComponent assigns
            // components.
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
