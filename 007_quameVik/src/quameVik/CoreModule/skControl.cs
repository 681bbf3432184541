/*
 * A WinForms Control base that keeps its own styling state in protected fields: background color
 * and optional shadow, a three-frame background image, auto-sizing, tooltip text, caret and mouse
 * state. Most property setters store a value and then, when the overridable AutoRefresh is true
 * (its default here), call PerformLayout and Refresh so the change shows at once. Mouse handlers
 * check CheckEnable, which also samples the pointer position, and move mMouseState between None,
 * Hover and Leave for subclass painting to read. The two drawing helpers exclude each other: a
 * non-null background image makes DrawBackground return early. Ctrl+C, Ctrl+V and Ctrl+A go to
 * empty virtual hooks.
 */
using System;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using System.Drawing;

namespace quameVik.CoreModule
{
    public class skControl : Control
    {
        public event EventHandler ItemDrag;
        /// <summary>
        /// Gives every field its default. mBackgroundColor copies BackColor as it is at
        /// construction, and mSplit gets a fresh skSplit that the skSplit setter later copies into
        /// rather than replacing.
        /// </summary>
        public skControl()
        {
            this.mToolTip = null;
            this.mToolTipColor = Color.White;
            this.mToolTipBackgroundColor = Color.Black;
            this.mToolTipFont = null;
            this.mCustomToolTip = false;
            this.mReplaceToolTip = true;
            this.mHasShowToolTip = false;
            this.mIsShowToolTip = true;
            this.mMouseState = skMouseState.None;
            this.mIsMouseDown = false;
            this.mMousePosition = Point.Empty;
            this.mMouseDownPosition = Point.Empty;
            this.mShowCaret = true;
            this.mCaretSize = Size.Empty;
            this.mCaretLocation = Point.Empty;
            this.mCanAction = true;
            this.mSuperviewReceiveMessage = false;
            this.mUseHandCursor = false;
            this.mBackgroundColor = this.BackColor;
            this.mBackgroundColorShadow = Color.Empty;
            this.mLastSize = base.Size;
            this.mLastLocation = base.Location;
            this.mLastLocationInWindow = Point.Empty;
            this.mBackgroundImage = null;
            this.mBackgroundImageState = skImageState.Normal;
            this.mBackgroundImageAlign = skImageAlignment.Center;
            this.mBackgroundImageStretch = false;
            this.mSplit = new skSplit();
            this.mAutoSizeByBackgroudImage = false;
            this.mAutoSize = false;
            this.mSuspendLayout = false;
            this.mLineBreakMode = skLineBreakMode.LineBreak_WordWrap;
        }
        /// <summary>
        /// With the default true, the setters that check this lay out and repaint immediately; a
        /// subclass returning false makes those setters only store their values, and text or font
        /// changes then skip auto-sizing as well.
        /// </summary>
        protected virtual bool AutoRefresh
        {
            get
            {
                return true;
            }
        }
        /// <summary>
        /// The setter always re-runs layout, whatever AutoRefresh returns, but does not repaint.
        /// </summary>
        public virtual skLineBreakMode skLineBreakMode
        {
            get
            {
                return this.mLineBreakMode;
            }
            set
            {
                this.mLineBreakMode = value;
                this.PerformLayout();
            }
        }
        /// <summary>
        /// Mirrors the flag into SuspendLayout or ResumeLayout. WinForms counts suspends, so each
        /// true needs a matching false before layout resumes. Setting false also lays out and
        /// repaints when AutoRefresh is true.
        /// </summary>
        [Browsable(false)]
        public virtual bool IsSuspendLayout
        {
            get
            {
                return this.mSuspendLayout;
            }
            set
            {
                this.mSuspendLayout = value;
                if (value)
                {
                    this.SuspendLayout();
                }
                else
                {
                    this.ResumeLayout();
                    if (this.AutoRefresh)
                    {
                        this.PerformLayout();
                        this.Refresh();
                    }
                }
            }
        }
        [Browsable(false)]
        public virtual bool skSuperviewReceiveMessage
        {
            get
            {
                return this.mSuperviewReceiveMessage;
            }
            set
            {
                this.mSuperviewReceiveMessage = value;
            }
        }
        [Browsable(false)]
        public object skTag { get; set; }
        [Browsable(false)]
        public string skDescription { get; set; }
        [Browsable(false)]
        public object skTagEx { get; set; }
        [Browsable(false)]
        public Type[] skViewTypes { get; set; }
        [Browsable(false)]
        public object skViewParas { get; set; }
        /// <summary>
        /// Write-only. False repaints at once through Refresh; true goes through the virtual
        /// SetNeedsDisplay, which here also calls Refresh but can be overridden.
        /// </summary>
        [Browsable(false)]
        public bool NeedsDisplay
        {
            set
            {
                if (!value)
                {
                    this.Refresh();
                }
                else
                {
                    this.SetNeedsDisplay();
                }
            }
        }
        /// <summary>
        /// The getter ANDs the stored flag with Visible and Enabled, so a hidden or disabled
        /// control reports false even when the flag is true. The setter syncs base.Enabled and
        /// repaints only on a real change, but any assignment of true resets the mouse state to
        /// None.
        /// </summary>
        [Browsable(false)]
        public virtual bool skCanAction
        {
            get
            {
                return this.mCanAction && this.Visible && this.Enabled;
            }
            set
            {
                if (this.mCanAction != value)
                {
                    this.mCanAction = value;
                    base.Enabled = value;
                    this.Refresh();
                }
                if (value)
                {
                    this.mMouseState = skMouseState.None;
                    return;
                }
            }
        }
        [Browsable(false)]
        public virtual bool skShowCaret
        {
            get
            {
                return this.mShowCaret;
            }
            set
            {
                this.mShowCaret = value;
            }
        }
        /// <summary>
        /// Stays Size.Empty from the constructor until set, and ShowCaret does nothing while it is
        /// empty.
        /// </summary>
        [Browsable(false)]
        public virtual Size skCaretSize
        {
            get
            {
                return this.mCaretSize;
            }
            set
            {
                this.mCaretSize = value;
            }
        }
        [Browsable(false)]
        public virtual Point skCaretLocation
        {
            get
            {
                return this.mCaretLocation;
            }
            set
            {
                this.mCaretLocation = value;
            }
        }
        /// <summary>
        /// The setter clears any shadow, so a shadow has to be set after the color. The color is
        /// pushed to base.BackColor, then the control repaints, then the color is copied to direct
        /// child controls.
        /// </summary>
        [Description("控件的背景颜色")]
        public virtual Color skBackgroundColor
        {
            get
            {
                return this.mBackgroundColor;
            }
            set
            {
                this.mBackgroundColor = value;
                this.mBackgroundColorShadow = Color.Empty;
                base.BackColor = value;
                this.Refresh();
                this.UpdateSubviewsBackgroundColor();
            }
        }
        /// <summary>
        /// True resizes immediately from the current image; false leaves the current size as it is.
        /// </summary>
        [Description("控件的宽高由背景图片的尺寸来决定")]
        public virtual bool skAutoSizeByBackgroudImage
        {
            get
            {
                return this.mAutoSizeByBackgroudImage;
            }
            set
            {
                this.mAutoSizeByBackgroudImage = value;
                if (value)
                {
                    this.AdjustSizeByBackgroudImage();
                }
            }
        }
        /// <summary>
        /// True calls AdjustSize once; while the flag stays true, text and font changes call
        /// AdjustSize again, but only when AutoRefresh is true.
        /// </summary>
        [Description("控件的宽高设置为自动，注：若在skButton先设置了AutoHeight然后在设置AutoSize此时不起效，若先设置AutoSize再设置AutoHeight,AutoHeight不起效")]
        public virtual bool skAutoSize
        {
            get
            {
                return this.mAutoSize;
            }
            set
            {
                this.mAutoSize = value;
                if (value)
                {
                    this.AdjustSize();
                }
            }
        }
        /// <summary>
        /// Writes into the shared mSplit object and lays out without repainting.
        /// </summary>
        public virtual string skSplitString
        {
            get
            {
                return this.mSplit.mSplit;
            }
            set
            {
                this.mSplit.mSplit = value;
                this.PerformLayout();
            }
        }
        /// <summary>
        /// The setter copies only the mSplit string from value into the existing instance and keeps
        /// no reference to value; a null value throws NullReferenceException.
        /// </summary>
        [Browsable(false)]
        public virtual skSplit skSplit
        {
            get
            {
                return this.mSplit;
            }
            set
            {
                this.mSplit.mSplit = value.mSplit;
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        /// <summary>
        /// A non-null image sets mBackgroundColor to Color.Empty, so DrawBackground stops filling.
        /// Setting the image back to null does not restore the color; it stays Empty until
        /// skBackgroundColor is set again. The setter does not resize the control; AdjustSize or
        /// skAutoSizeByBackgroudImage does that.
        /// </summary>
        [Description("控件的背景图片")]
        public virtual Image skBackgroundImage
        {
            get
            {
                return this.mBackgroundImage;
            }
            set
            {
                this.mBackgroundImage = value;
                if (value != null)
                {
                    this.mBackgroundColor = Color.Empty;
                }
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        /// <summary>
        /// Its numeric value picks which third of the image strip DrawBackgroundImage reads.
        /// </summary>
        public virtual skImageState skBackgroundImageState
        {
            get
            {
                return this.mBackgroundImageState;
            }
            set
            {
                this.mBackgroundImageState = value;
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        [Description("控件的背景图片的位置")]
        public virtual skImageAlignment skBackgroundImageAlign
        {
            get
            {
                return this.mBackgroundImageAlign;
            }
            set
            {
                this.mBackgroundImageAlign = value;
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        public virtual bool skBackgroundImageStretch
        {
            get
            {
                return this.mBackgroundImageStretch;
            }
            set
            {
                this.mBackgroundImageStretch = value;
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        /// <summary>
        /// DrawBackground combines this with the background color through UtilColor.DarkDrawColor;
        /// Color.Empty means a plain fill.
        /// </summary>
        [Description("背景色阴影，注：效果不明显")]
        public virtual Color skBackgroundColorShadow
        {
            get
            {
                return this.mBackgroundColorShadow;
            }
            set
            {
                this.mBackgroundColorShadow = value;
                this.Refresh();
            }
        }
        /// <summary>
        /// Raw text; GetTextAndToolTip overwrites the field with its UtilText.GetString form the
        /// first time it runs with a non-empty value.
        /// </summary>
        public virtual string skToolTip
        {
            get
            {
                return this.mToolTip;
            }
            set
            {
                this.mToolTip = value;
            }
        }
        /// <summary>
        /// When true (the default), a non-empty tooltip always replaces Text in GetTextAndToolTip;
        /// when false it replaces Text only if Text is at least as long as the tooltip.
        /// </summary>
        public virtual bool skReplaceToolTip
        {
            get
            {
                return this.mReplaceToolTip;
            }
            set
            {
                this.mReplaceToolTip = value;
            }
        }
        /// <summary>
        /// ShowToolTip checks this before marking the tooltip as shown.
        /// </summary>
        [Browsable(false)]
        public virtual bool skShowToolTip
        {
            get
            {
                return this.mIsShowToolTip;
            }
            set
            {
                this.mIsShowToolTip = value;
            }
        }
        [Browsable(false)]
        public virtual skSplashInfo skToolTipStyle { get; set; }
        /// <summary>
        /// Virtual so a subclass can intercept size changes made through this call.
        /// </summary>
        public virtual void SetFrameSize(Size size)
        {
            this.Size = size;
        }
        public virtual void SetFrameOrigin(Point point)
        {
            this.Location = point;
        }
        public virtual void SetNeedsDisplay()
        {
            this.Refresh();
        }
        public virtual void SetNeedsDisplayInRect(Rectangle rect)
        {
            this.Refresh();
        }
        /// <summary>
        /// Only direct children are updated, each to the stored color. If the color is Color.Empty,
        /// a WinForms child given Empty falls back to inheriting its parent's color.
        /// </summary>
        public virtual void UpdateSubviewsBackgroundColor()
        {
            Control.ControlCollection controls = base.Controls;
            for (int i = 0; i < controls.Count; i++)
            {
                controls[i].BackColor = this.mBackgroundColor;
            }
        }
        /// <summary>
        /// True only when the pointer is over the control, the control is visible and skCanAction
        /// holds; on success it also refreshes mMousePosition from UtilMouse. Mouse move, down and
        /// up all check this first.
        /// </summary>
        protected virtual bool CheckEnable()
        {
            if (UtilMouse.IsMouseEnter(this) && this.Visible && this.skCanAction)
            {
                this.mMousePosition = UtilMouse.GetMousePosition(this);
                return true;
            }
            return false;
        }
        /// <summary>
        /// Layout runs before base.OnResize raises Resize, so handlers of that event see the
        /// updated layout.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            this.PerformLayout();
            base.OnResize(e);
        }
        protected override void Dispose(bool disposing)
        {
            base.Dispose(disposing);
        }
        /// <summary>
        /// The setter assigns Location and then Size, two separate updates, each raising its own
        /// move or resize events.
        /// </summary>
        [Browsable(false)]
        public virtual Rectangle Frame
        {
            get
            {
                return new Rectangle(this.Location, this.Size);
            }
            set
            {
                this.Location = value.Location;
                this.Size = value.Size;
            }
        }
        /// <summary>
        /// Does nothing without an image. For example, a 120x90 image gives a 120x30 control;
        /// integer division makes a 91-pixel-tall image give 30 as well.
        /// </summary>
        protected virtual void AdjustSizeByBackgroudImage()
        {
            if (this.mBackgroundImage != null)
            {
                base.Width = this.mBackgroundImage.Width;
                // The image is a vertical strip of three frames: the control takes the size of one,
                // the whole width and a third of the height, which DrawBackgroundImage draws.
                base.Height = this.mBackgroundImage.Height / 3;
                if (this.AutoRefresh)
                {
                    this.PerformLayout();
                    this.Refresh();
                }
            }
        }
        /// <summary>
        /// A background image takes precedence and sets the size exactly. Otherwise the control
        /// only grows toward GetPreferredSize and never shrinks: a 50x20 control with a preferred
        /// size of 80x15 becomes 80x20.
        /// </summary>
        public virtual void AdjustSize()
        {
            if (this.mBackgroundImage != null)
            {
                this.AdjustSizeByBackgroudImage();
                return;
            }
            Size size = this.GetPreferredSize(Size.Empty);
            if (this.Width < size.Width)
            {
                this.Width = size.Width;
            }
            if ((this.Height < size.Height))
            {
                this.Height = size.Height;
            }
            if (this.AutoRefresh)
            {
                this.PerformLayout();
                this.Refresh();
            }
        }
        /// <summary>
        /// Returns Text through UtilText.GetString, or the tooltip in its place. With Text "OK" and
        /// tooltip "Confirm", replacement off keeps "OK" because 2 is less than 7, while
        /// replacement on gives "Confirm". With mCustomToolTip true, Text is always returned.
        /// </summary>
        protected virtual string GetTextAndToolTip()
        {
            string text = UtilText.GetString(this.Text);
            if (!string.IsNullOrEmpty(this.mToolTip))
            {
                this.mToolTip = UtilText.GetString(this.mToolTip);
                if (!this.mCustomToolTip)
                {
                    if ((text.Length >= this.mToolTip.Length) || this.mReplaceToolTip)
                    {
                        text = this.mToolTip;
                    }
                }
            }
            return text;
        }
        protected override void OnMarginChanged(EventArgs e)
        {
            this.PerformLayout();
            base.OnMarginChanged(e);
        }
        protected override void OnPaddingChanged(EventArgs e)
        {
            this.PerformLayout();
            base.OnPaddingChanged(e);
        }
        /// <summary>
        /// When AutoRefresh is true, auto-sizing runs first, then layout and repaint, all before
        /// base.OnTextChanged raises TextChanged; OnFontChanged below follows the same order.
        /// </summary>
        protected override void OnTextChanged(EventArgs e)
        {
            if (this.AutoRefresh)
            {
                if (this.mAutoSize)
                {
                    this.AdjustSize();
                }
                this.PerformLayout();
                this.Refresh();
            }
            base.OnTextChanged(e);
        }
        protected override void OnFontChanged(EventArgs e)
        {
            if (this.AutoRefresh)
            {
                if (this.mAutoSize)
                {
                    this.AdjustSize();
                }
                this.PerformLayout();
                this.Refresh();
            }
            base.OnFontChanged(e);
        }
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
        }
        /// <summary>
        /// Runs only when the caret is enabled and has a non-empty size; the position comes from
        /// mCaretLocation.
        /// </summary>
        protected virtual void ShowCaret()
        {
            if (this.mShowCaret && this.mCaretSize != Size.Empty)
            {
                UtilWin32.ShowCaret(this.Handle);
                UtilWin32.SetCaretPos(this.mCaretLocation.X,
                    this.mCaretLocation.Y);
            }
        }
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            this.ShowCaret();
        }
        /// <summary>
        /// Hides and destroys the caret before base.OnLostFocus raises LostFocus.
        /// </summary>
        protected override void OnLostFocus(EventArgs e)
        {
            UtilWin32.HideCaret(this.Handle);
            UtilWin32.DestroyCaret();
            base.OnLostFocus(e);
        }
        /// <summary>
        /// A failed CheckEnable sets the state to None without a repaint. The pointer position is
        /// then taken from the event. The tooltip is requested once per hover, since
        /// mHasShowToolTip is cleared only in OnMouseLeave.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!this.CheckEnable())
            {
                this.mMouseState = skMouseState.None;
                return;
            }
            this.mMousePosition = e.Location;
            if (!this.mHasShowToolTip)
            {
                string tipString = this.GetTextAndToolTip();
                this.ShowToolTip(tipString);
            }
        }
        /// <summary>
        /// Records the press only when CheckEnable passes; OnMouseUp and CheckMouseLeave clear it.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (!this.CheckEnable())
            {
                return;
            }
            this.mIsMouseDown = true;
            this.mMouseDownPosition = e.Location;
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!this.CheckEnable())
            {
                return;
            }
            this.mMouseDownPosition = Point.Empty;
            this.mIsMouseDown = false;
        }
        /// <summary>
        /// Sets Hover and repaints even when skCanAction is false; the next mouse move then sets
        /// None if CheckEnable fails.
        /// </summary>
        protected override void OnMouseEnter(EventArgs e)
        {
            base.OnMouseEnter(e);
            this.mMouseState = skMouseState.Hover;
            this.Refresh();
        }
        /// <summary>
        /// Only sets mHasShowToolTip, and only when there is a parent, tooltips are enabled and the
        /// text is non-empty. Empty text leaves the flag false, so the next mouse move asks again.
        /// </summary>
        protected virtual void ShowToolTip(string tipString)
        {
            if (this.Parent != null && this.mIsShowToolTip && !string.IsNullOrEmpty(tipString))
            {
                this.mHasShowToolTip = true;
            }
        }
        /// <summary>
        /// Clears the tooltip flag first, so the next hover can ask again, then updates the mouse
        /// state, then hides and destroys the caret if it is enabled, before base raises
        /// MouseLeave.
        /// </summary>
        protected override void OnMouseLeave(EventArgs e)
        {
            this.mHasShowToolTip = false;
            this.CheckMouseLeave();
            if (this.mShowCaret)
            {
                UtilWin32.HideCaret(this.Handle);
                UtilWin32.DestroyCaret();
            }
            base.OnMouseLeave(e);
        }
        /// <summary>
        /// Moves to Leave and repaints only when the state was not already None, and drops any
        /// press in progress.
        /// </summary>
        protected virtual void CheckMouseLeave()
        {
            if (this.mMouseState != skMouseState.None)
            {
                this.mMouseState = skMouseState.Leave;
                this.Refresh();
            }
            if (this.mIsMouseDown)
            {
                this.mIsMouseDown = false;
            }
        }
        /// <summary>
        /// Public reset of the hover state with a repaint.
        /// </summary>
        public void ReMouseState()
        {
            this.mMouseState = skMouseState.None;
            this.Refresh();
        }
        /// <summary>
        /// Empty hook for Ctrl+C; OnPasteValue and OnSelectAll are the hooks for Ctrl+V and Ctrl+A.
        /// </summary>
        protected virtual void OnCopyValue()
        {
        }
        protected virtual void OnPasteValue()
        {
        }
        protected virtual void OnSelectAll()
        {
        }
        /// <summary>
        /// base.OnKeyDown runs first, so KeyDown handlers see the key before the hooks. Only
        /// Control is tested, so Ctrl+Shift+C also reaches OnCopyValue.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Control)
            {
                if (e.KeyCode == Keys.C)
                {
                    this.OnCopyValue();
                }
                if (e.KeyCode == Keys.V)
                {
                    this.OnPasteValue();
                }
                if (e.KeyCode == Keys.A)
                {
                    this.OnSelectAll();
                }
            }
        }
        /// <summary>
        /// Returns without drawing when a background image is set or the color is Color.Empty.
        /// Otherwise it fills rect with the color, darkened by the shadow when one is set.
        /// </summary>
        protected virtual void DrawBackground(Graphics g, Rectangle rect)
        {
            if (this.mBackgroundImage != null || this.mBackgroundColor == Color.Empty)
            {
                return;
            }
            Color backgroundColor = this.mBackgroundColor;
            if (this.mBackgroundColorShadow != Color.Empty)
            {
                backgroundColor = UtilColor.DarkDrawColor(this.mBackgroundColor, this.mBackgroundColorShadow);
            }
            g.FillRectangle(new SolidBrush(backgroundColor), rect);
        }
        protected virtual void DrawBackgroundImage(Graphics g, Rectangle rect)
        {
            if (this.mBackgroundImage == null)
            {
                return;
            }
            // The image is a vertical strip of three frames, each as wide as the image and a third
            // of its height, the size AdjustSizeByBackgroudImage gives the control. The frame index
            // is the numeric value of skBackgroundImageState, so the source rectangle starts at
            // state * Height / 3. For example, with a 90-pixel-tall strip, state 1 reads rows 30 to
            // 59. Any enum value past the last frame reads outside the image.
            g.DrawImage(this.mBackgroundImage, rect, new Rectangle(0, (int)this.skBackgroundImageState * (this.skBackgroundImage.Height / 3), this.skBackgroundImage.Width, this.skBackgroundImage.Height / 3), GraphicsUnit.Pixel);
        }
        /// <summary>
        /// Skips base.OnPaint while hidden, so Paint handlers are not raised for an invisible
        /// control.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            if (!this.Visible)
            {
                return;
            }
            base.OnPaint(e);
        }
                                            /// <summary>
                                            /// Tooltip text, rewritten in place by
                                            /// GetTextAndToolTip.
                                            /// </summary>
                                            protected string mToolTip;

                                            protected Color mToolTipColor;

                                            protected Color mToolTipBackgroundColor;

                                            protected Font mToolTipFont;

                                            protected bool mCustomToolTip;

                                            protected bool mReplaceToolTip;

                                            /// <summary>
                                            /// Set by ShowToolTip and cleared in OnMouseLeave; it
                                            /// limits tooltip requests to one per hover.
                                            /// </summary>
                                            protected bool mHasShowToolTip;

                                            protected bool mIsShowToolTip;

                                            /// <summary>
                                            /// None, Hover or Leave; set by the mouse handlers,
                                            /// skCanAction and ReMouseState.
                                            /// </summary>
                                            protected skMouseState mMouseState;

                                            protected bool mIsMouseDown;

                                            protected Point mMousePosition;

                                            protected Point mMouseDownPosition;

                                            protected bool mShowCaret;

                                            protected Size mCaretSize;

                                            protected Point mCaretLocation;

                                            /// <summary>
                                            /// Combined with Visible and Enabled by the skCanAction
                                            /// getter.
                                            /// </summary>
                                            protected bool mCanAction;

                                            protected bool mSuperviewReceiveMessage;

                                            protected bool mUseHandCursor;

                                            /// <summary>
                                            /// Color.Empty here means no fill; a non-null
                                            /// background image sets it to Empty.
                                            /// </summary>
                                            protected Color mBackgroundColor;

                                            protected Color mBackgroundColorShadow;

                                            protected Size mLastSize;

                                            protected Point mLastLocation;

                                            protected Point mLastLocationInWindow;

                                            protected Image mBackgroundImage;

                                            protected skImageState mBackgroundImageState;

                                            protected skImageAlignment mBackgroundImageAlign;

                                            protected bool mBackgroundImageStretch;

                                            /// <summary>
                                            /// One instance for the control's lifetime;
                                            /// skSplitString and the skSplit setter write into it.
                                            /// </summary>
                                            protected skSplit mSplit;

                                            protected bool mAutoSizeByBackgroudImage;

                                            protected bool mAutoSize;

                                            protected skLineBreakMode mLineBreakMode;

                                            /// <summary>
                                            /// Mirrors the last value given to IsSuspendLayout; it
                                            /// is not a count of suspends.
                                            /// </summary>
                                            protected bool mSuspendLayout;
    }
}
