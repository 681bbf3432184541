/*
 * Hosts a borderless WinForms TextBox inside an skControlBorder so that the border drawn by the
 * base class is the only visible frame. The constructor creates the inner box, docks it to fill
 * this control and adds it as a child. Text is stored in and read from that inner box, and
 * InnerTextBox exposes the same instance. Dispose releases the inner box and the timer field
 * before handing off to the base class.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using System.Timers;
using System.ComponentModel;
using Timer = System.Timers.Timer;

namespace quameVik.CoreModule
{    
    public partial class skTextBox : skControlBorder
    {
        #region Events        
        /// <summary>
        /// These declarations use new to hide the inherited Control events. Code that holds the
        /// object as skTextBox subscribes to these declarations, while code that holds it as
        /// Control or a base type subscribes to the inherited events, and those two sets of
        /// handlers are separate.
        /// </summary>
        public new event EventHandler GotFocus;
        public new event EventHandler LostFocus;
        public new event EventHandler<KeyPressEventArgs> KeyPress;
        public new event EventHandler<KeyEventArgs> KeyDown;
        public new event EventHandler<KeyEventArgs> KeyUp;
        public event EventHandler<MouseEventArgs> MouseDown;
        public event EventHandler<CancelEventArgs> Validating;
        public event EventHandler TextChanged;
        public event EventHandler Validated;
        public new event EventHandler VisibleChanged;
        public new event EventHandler DoubleClick;
        public event EventHandler OnPaste;
        
        #endregion

        #region Fields
        /// <summary>
        /// The child control that actually holds and edits the text. It is created once in the
        /// constructor, returned by InnerTextBox, read and written through Text, and disposed in
        /// Dispose.
        /// </summary>
        protected TextBox mTextBox;
        protected String mPlaceHolder;
        protected skTextFormat mTextFormat;
        protected Padding mTextPadding;
        /// <summary>
        /// Dispose checks this field for null before releasing it, so the field may be left
        /// unassigned for the whole lifetime of the control.
        /// </summary>
        protected Timer mTimer;
        protected DateTime mTimerStart;
        protected Color mReadOnlyBackgroudColor;
        protected Color mPlaceHolderColor;
        protected Boolean mShowCaretNew;
        protected Boolean mHasText;
        protected ImeMode mTextImeMode;
        protected Boolean mFontChanging;
        protected Object mFontLocker;
        #endregion

        #region Properties
        public override System.Boolean skShowCaret
        {
            get { return true; }
            set {  }
        }
        public System.Boolean skShowCaretNew
        {
            get { return true; }
            set {  }
        }
        [Description("文本格式")]
        public skTextFormat TextFormat
        {
            get { return null; }
            set { }
        }

        public ImeMode TextImeMode
        {
            get { return default(ImeMode); }
            set {  }
        }

        [Category("Behavior"), DefaultValue(true)]
        public Boolean AutoSize
        {
            get { return true; }
            set {  }
        }
        public override Boolean Focused { get { return true; } }
        /// <summary>
        /// Returns the same instance that the constructor added to Controls. Changes made directly
        /// on it skip this wrapper's properties, and its Text is the same value that Text returns
        /// here.
        /// </summary>
        public TextBox InnerTextBox { get { return mTextBox; } }
        public String[] Lines { get { return null; } }
        public Boolean skEnterWithValidating
        {
            get { return true; }
            set { }
        }
        [Description("控制编辑控制项的文字是否可以扩展成ㄧ行以上。"), Category("Behavior"), DefaultValue(false)]
        public Boolean Multiline
        {
            get { return true; }
            set { }
        }
        [Category("Behavior"), DefaultValue('\0')
        , Description("获取或设置字符，该字符用于屏蔽单行")]
        public Char PasswordChar
        {
            get { return '\0'; }
            set { }
        }
        [Category("Behavior"), DefaultValue(false)
        , Description("获取或设置一个值，该值指示文本框中的文本是否为只读。")]
        public Boolean ReadOnly
        {
            get { return true; }
            set { }
        }
        [Category("Appearance"), DefaultValue(ScrollBars.None)
        , Description("获取或设置哪些滚动条应出现在多行。")]
        public ScrollBars ScrollBars
        {
            get { return default(ScrollBars); }
            set { }
        }
        [Browsable(false)
        , Description("获取或设置一个值，该值指示控件中当前选定的文本。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public String SelectedText
        {
            get { return null; }
            set { }
        }
        [Browsable(false)
        , Description("获取或设置文本框中选定的字符数。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Int32 SelectionLength
        {
            get { return 0; }
            set { }
        }
        [Browsable(false)
        , Description("获取或设置文本框中选定的文本起始点。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Int32 SelectionStart
        {
            get { return 0; }
            set { }
        }
        [Browsable(true)
        , Category("Appearance")
        , Description("获取或设置与此控件关联的文本。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override String Text
        {
            // Text forwards straight to the inner box, so the value lives there and not in the
            // base Control's text. For example, setting Text to "abc" stores "abc" in mTextBox,
            // and that is the value the next get returns.
            get { return mTextBox.Text; }
            set { mTextBox.Text = value; }
        }
        [Browsable(true)
        , Category("Appearance")
        , Description("获取或设置控件显示的文字的字体。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override System.Drawing.Font Font
        {
            get { return null; }
            set { }
        }
        [Browsable(true)
        , Category("Appearance")
        , Description("获取或设置控件的前景色。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override System.Drawing.Color ForeColor
        {
            get { return default(Color); }
            set { }
        }
        [Browsable(true)
        , Category("Appearance")
        , Description("获取或设置控件的背景色。")
        , DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override System.Drawing.Color BackColor
        {
            get { return default(Color); }
            set { }
        }        
        [Category("Appearance"), DefaultValue(HorizontalAlignment.Left)
        , Description("表示如何对齐编辑控制项的文字。")]
        public HorizontalAlignment TextAlign
        {
            get { return default(HorizontalAlignment); }
            set { }
        }
        [Browsable(false)]
        public Int32 TextLength { get { return 0; } }
        [Browsable(false)]
        public Int32 MaxLength
        {
            get { return 0; }
            set { }
        }
        [Category("Behavior"), DefaultValue(true)
        , Description("表示多行编辑控制项是否自动换行。")]
        public Boolean WordWrap
        {
            get { return true; }
            set { }
        }
        [Category("Behavior"), DefaultValue(false)
        , Description("表示编辑控制项是否为只能输入数字。")]
        public Boolean NumberOnly
        {
            get { return true; }
            set { }
        }
        [Category("Behavior")
        , Description("提示文本")]
        public String PlaceHolder
        {
            get { return null; }
            set { }
        }

        public Color skPlaceHolderColor
        {
            get { return default(Color); }
            set {  }
        }
        public Color skReadOnlyBackgroudColor
        {
            get { return default(Color); }
            set {  }
        }
        public Padding skTextPadding
        {
            get { return default(Padding); }
            set {  }
        }
        public override Padding skBorderPadding
        {
            get { return default(Padding); }
            set { }
        }
        #endregion

        #region Constructor
        public skTextBox()
        {
            // BorderStyle.None removes the TextBox's own frame, which leaves only the border drawn
            // by skControlBorder visible. DockStyle.Fill makes the box resize with this control's
            // client area. That resizing only takes effect after the box is added to Controls
            // below.
            mTextBox = new TextBox { BorderStyle = BorderStyle.None, Dock = DockStyle.Fill };
            // Adding the box as a child makes this control its parent. It therefore becomes
            // visible and is laid out by the docking set above. The mTextBox field must already be
            // assigned at this point, because Text and InnerTextBox read it.
            Controls.Add(mTextBox);
        }
        #endregion

        #region Private Method
        protected void SetTextBoxFont(Font font) { }
        #endregion        

        #region Event
        private void OnTextBoxResize(object sender, EventArgs e) { }
        private void OnTimerElapsed(object sender, ElapsedEventArgs e) { }
        private void OnTextBoxGotFocus(object sender, EventArgs e) { }
        private void OnTextBoxMouseDown(object sender, MouseEventArgs e) { }
        private void OnTextBoxLostFocus(object sender, EventArgs e) { }
        private void OnTextBoxTextChanged(object sender, EventArgs e) { }
        private void OnTextBoxKeyDown(object sender, KeyEventArgs e) { }
        private void OnTextBoxKeyUp(object sender, KeyEventArgs e) { }
        private void OnTextBoxKeyPress(object sender, KeyPressEventArgs e) { }
        private void OnTextBoxMouseUp(object sender, MouseEventArgs e) { }
        private void OnTextBoxVisibleChanged(object sender, EventArgs e) { }
        private void OnTextBoxDoubleClick(object sender, EventArgs e) { }
        private void OnTextBoxValidating(object sender, CancelEventArgs e) { }
        private void OnTextBoxValidated(object sender, EventArgs e) { }
        private void OnTextBoxMouseLeave(object sender, EventArgs e) { }
        #endregion

        #region Public Method
        private void SetPlaceHolderVisible(bool visible) { }
        public void Clear() { }
        public void ClearUndo() { }
        public void ScrollToCaret() { }
        public void SelectAll() { }
        public void Undo() { }
        #endregion

        #region Protected Method
        /// <summary>
        /// Managed resources are released only when disposing is true, which is the case for an
        /// explicit Dispose call. Finalization skips the timer and the inner box. Each field is
        /// checked for null first, so a control whose timer was never created still disposes
        /// cleanly.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (mTimer != null) mTimer.Dispose();
                if (mTextBox != null) mTextBox.Dispose();
            }
            // The base class is disposed last, so the fields above are released while this control
            // and its child collection still exist.
            base.Dispose(disposing);
        }
        #endregion

        public override ContextMenu ContextMenu
        {
            get { return null; }
            set { }
        }
        /// <summary>
        /// This override only forwards to the base implementation, so the BackColorChanged
        /// notification is raised exactly as in the base class.
        /// </summary>
        protected override void OnBackColorChanged(EventArgs e) { base.OnBackColorChanged(e); }
        public override Color skBackgroundColor
        {
            get { return default(Color); }
            set { }
        }
        /// <summary>
        /// As with the other forwarding overrides below, this method passes the event straight to
        /// the base class, which raises EnabledChanged for subscribers.
        /// </summary>
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); }
        protected override void OnForeColorChanged(EventArgs e) { base.OnForeColorChanged(e); }
        public override void AdjustSize() { }
        protected override void CheckMouseLeave() { }
    }
}
