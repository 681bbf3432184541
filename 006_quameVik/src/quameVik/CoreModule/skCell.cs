/*
 * Models a cell hosted in a Windows Forms DataGridView and gives it a Control-like surface:
 * events, geometry, visibility, mouse and caret state, background image options, thread
 * marshalling and painting hooks. Every event accessor ignores its handler. Every property getter
 * returns a fixed value (true, zero, null, empty or the type's default), and every setter discards
 * what it is given. Assigned values therefore persist only in the public fields, such as Table,
 * Row, Cell, Location, mSize and Padding. The virtual On*, Draw* and Adjust* methods have empty
 * bodies and are the override points, as skCellBatteryBar uses them.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;

namespace quameVik.CoreModule
{
    public class skCell
    {
        /// <summary>
        /// The add and remove accessors of ItemDrag, Click and VisibleChanged are all empty, so a
        /// subscription is not stored and no handler is ever raised through these events.
        /// </summary>
        public event EventHandler ItemDrag {
            add {
            }
            remove {
            }
        }
        public event EventHandler Click {
            add {
            }
            remove {
            }
        }
        public event EventHandler VisibleChanged {
            add {
            }
            remove {
            }
        }

        /// <summary>
        /// Table, Row and Cell are plain fields that a caller assigns directly; the DataGridView
        /// property further down still returns null whatever Table holds.
        /// </summary>
        public DataGridView Table;
        public DataGridViewRow Row;
        public DataGridViewCell Cell;
        EventHandler eventOnInvalidate;
        EventHandler eventOnInvalidateBatched;
        EventHandler eventOnMouseUp;
        public object Tag;
        public object TagEx;
        public string Name;
        public Padding Padding;
        public Padding Margin;
        /// <summary>
        /// Enabled defaults to true, but CheckEnable does not read it.
        /// </summary>
        public bool Enabled = true;
        protected bool mVisible = true;
        bool isMouseEnter = false;
        public Point Location;
        /// <summary>
        /// mSize is a public field and is separate from the Size, Width and Height properties,
        /// which neither read nor write it.
        /// </summary>
        public Size mSize;
        public Size MinimumSize;
        public Size MaximumSize;
        protected string mToolTip;
        protected bool mHasShowToolTip = false;
        protected skMouseState mMouseState;
        protected bool mIsMouseDown = false;
        protected Point mMousePosition = new Point(0, 0);
        protected bool mShowCaret = false;
        protected Size mCaretSize = new Size(0, 0);
        protected Point mCaretLocation = new Point(0, 0);
        protected bool mCanAction = true;
        protected bool mSuperviewReceiveMessage = false;
        protected bool mUseHandCursor = false;
        protected Color mBackgroundColor;
        protected Color mBackgroundColorShadow = Color.Empty;
        protected Size mLastSize = new Size(0, 0);
        protected Point mLastLocation = new Point(0, 0);
        protected Point mLastLocationInWindow = new Point(0, 0);
        protected Image mBackgroundImage;
        protected skImageState mBackgroundImageState = skImageState.Normal;
        protected skImageAlignment mBackgroundImageAlign = skImageAlignment.Default;
        protected bool mBackgroundImageStretch = false;
        protected skSplit mSplit = skSplit.None;
        protected bool mAutoSizeByBackgroudImage = false;
        protected bool mAutoSize = true;
        protected skLineBreakMode mLineBreakMode;
        protected bool mSuspendLayout = false;

        /// <summary>
        /// ClientRectangle, Size, Width, Height, Left, Right, Top and Bottom all report zero or
        /// empty values, so layout math built on them collapses; for example, Right - Left gives 0
        /// and Bottom - Top gives 0.
        /// </summary>
        public Rectangle ClientRectangle {
            get{ return Rectangle.Empty; }
        }
        /// <summary>
        /// Visible reads true even right after it is set to false, because the setter discards the
        /// value and the getter never consults mVisible; subclasses can override it.
        /// </summary>
        public virtual bool Visible {
            get{ return true; }
            set {}
        }
        public bool ReadOnly {
            get{ return true; }
            set {}
        }
        public Size Size {
            get{ return Size.Empty; }
            set {}
        }
        public int Width {
            get{ return 0; }
            set {}
        }
        public int Height {
            get{ return 0; }
            set {}
        }
        public int Left {
            get{ return 0; }
            set {}
        }
        public int Right {
            get{ return 0; }
        }
        public int Top {
            get{ return 0; }
            set {}
        }
        public int Bottom {
            get{ return 0; }
        }

        public skCell()
        {
        }
        /// <summary>
        /// This property has the same name as the enum type skMouseState and returns that enum's
        /// default value, the member whose value is zero.
        /// </summary>
        public skMouseState skMouseState {
            get{ return default(skMouseState); }
            set{}
        }
        /// <summary>
        /// Reads true regardless of mIsMouseDown or any mouse activity.
        /// </summary>
        public bool skIsMouseDown {
            get{ return true;}
            set {}
        }
        /// <summary>
        /// AutoRefresh is read-only here and reports true; subclasses may override it.
        /// </summary>
        public virtual bool AutoRefresh {
            get { return true; }
        }
        public virtual skLineBreakMode skLineBreakMode {
            get { return default(skLineBreakMode); }
            set {

            }
        }
        /// <summary>
        /// Browsable(false) hides the marked properties from the Windows Forms designer's property
        /// grid; it does not change their runtime behaviour.
        /// </summary>
        [Browsable(false)]
        public virtual bool IsSuspendLayout {
            get{ return true; }
            set {
            }
        }
        [Browsable(false)]
        public virtual bool skSuperviewReceiveMessage {
            get{ return true; }
            set {}
        }
        /// <summary>
        /// skTag and skTagEx return null and do not mirror the public Tag and TagEx fields, so
        /// values must be read from the fields.
        /// </summary>
        [Browsable(false)]
        public object skTag {
            get{ return null; }
            set {}
        }
        [Browsable(false)]
        public string skDescription {
            get{ return null; }
            set {}
        }
        [Browsable(false)]
        public object skTagEx { 
            get{ return null; }
            set {}
        }
        [Browsable(false)]
        public Type[] skViewTypes { 
            get{ return null; }
            set {}
        }
        [Browsable(false)]
        public object skViewParas { 
            get{ return null; }
            set {}
        }
        /// <summary>
        /// NeedsDisplay is write-only and the assignment has no effect.
        /// </summary>
        [Browsable(false)]
        public bool NeedsDisplay {
            set {
            }
        }
        [Browsable(false)]
        public virtual bool skCanAction {
            get { return true; }
            set
            {
                
            }
        }
        [Browsable(false)]
        public virtual bool skShowCaret {
            get { return true; }
            set
            {
            }
        }
        [Browsable(false)]
        public virtual Size skCaretSize {
            get { return default(Size); }
            set
            {
            }
        }
        [Browsable(false)]
        public virtual Point skCaretLocation {
            get { return default(Point); }
            set
            {
            }
        }
        public virtual Color skBackgroundColor {
            get{ return default(Color); }
            set {}
        }
        public virtual bool skAutoSizeByBackgroudImage {
            get{ return true; }
            set {}
        }
        public virtual bool skAutoSize {
            get { return true; }
            set
            {
            }
        }
        /// <summary>
        /// skSplitString returns null, so callers that split or measure it must handle null.
        /// </summary>
        public virtual string skSplitString {
            get { return null; }
            set
            {
               
            }
        }
        [Browsable(false)]
        public virtual skSplit skSplit {
            get { return default(skSplit); }
            set
            {
                
            }
        }
        public virtual Image skBackgroundImage {
            get { return null; }
            set
            {
                
            }
        }
        public virtual skImageState skBackgroundImageState {
            get { return default(skImageState); }
            set
            {
                
            }
        }
        public virtual skImageAlignment skBackgroundImageAlign {
            get { return default(skImageAlignment); }
            set
            {
            }
        }
        public virtual bool skBackgroundImageStretch {
            get{ return true; }
            set {}
        }
        public virtual Color skBackgroundColorShadow {
            get { return Color.Empty; }
            set
            {
            }
        }
        public virtual string skToolTip {
            get { return null; }
            set {
            }
        }
        /// <summary>
        /// Returns null independent of the Table field.
        /// </summary>
        public DataGridView DataGridView {
            get { return null; }
        }
        /// <summary>
        /// Handle is IntPtr.Zero and InvokeRequired reads true, yet Invoke and BeginInvoke never
        /// run the delegate. A caller that checks InvokeRequired and then marshals through Invoke
        /// has its work silently dropped.
        /// </summary>
        public virtual IntPtr Handle {
            get{ return IntPtr.Zero; }
        }
        public virtual bool InvokeRequired {
            get{ return true; }
        }
        public virtual void Invoke(Delegate method){}
        public virtual void Invoke(Delegate method, params object[] args){}
        public virtual void BeginInvoke(Delegate method) { }
        public virtual void BeginInvoke(Delegate method, params object[] args) { }
        /// <summary>
        /// Invalidate, SetNeedsDisplay and SetNeedsDisplayInRect schedule no repaint in this class.
        /// </summary>
        public virtual void Invalidate()
        {

        }
        public virtual void SetFrameSize(Size size)
        {
        }
        public virtual void SetFrameOrigin(Point point)
        {
        }
        public virtual void SetNeedsDisplay()
        {
        }
        public virtual void SetNeedsDisplayInRect(Rectangle rect)
        {
        }
        /// <summary>
        /// Always returns true, whatever Enabled holds.
        /// </summary>
        public virtual bool CheckEnable(){ return true;}
        public virtual void OnResize(EventArgs e)
        {
        }
        public virtual void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// Frame returns a freshly built all-zero Rectangle. Bound's setter is internal, so only
        /// code in this assembly can call it, and the call has no effect.
        /// </summary>
        public virtual Rectangle Frame {
            get{ return new Rectangle(); }
            set{}
        }
        public Rectangle Bound {
            get{ return Rectangle.Empty; }
            internal set {}
        }

        public virtual void AdjustSizeByBackgroudImage()
        {
        }
        public virtual void AdjustSize()
        {
        }
        /// <summary>
        /// Returns null, so the combined text and tooltip must be null-checked before use.
        /// </summary>
        public virtual string GetTextAndToolTip()
        {
            return null;
        }

        public virtual void OnMarginChanged(EventArgs e)
        {
        }
        public virtual void OnPaddingChanged(EventArgs e)
        {
        }
        public virtual void OnTextChanged(EventArgs e)
        {
            
        }
        public virtual void OnFontChanged(EventArgs e)
        {
        }
        public virtual void OnClick(EventArgs e)
        {
        }
        public virtual void ShowCaret()
        {
        }
        public virtual void OnGotFocus(EventArgs e)
        {
        }
        public virtual void OnLostFocus(EventArgs e)
        {
        }
        public virtual void OnMouseMove(MouseEventArgs e)
        {
        }
        public virtual void OnMouseDown(MouseEventArgs e)
        {
        }
        public virtual void OnMouseUp(MouseEventArgs e)
        {
        }
        public virtual void OnMouseEnter(MouseEventArgs e)
        {
        }
        public virtual void OnMouseLeave(EventArgs e)
        {
            
        }
        public virtual void OnCopyValue()
        {
            
        }
        public virtual void OnPasteValue()
        {
        }
        public virtual void OnSelectAll()
        {
            
        }
        public virtual void OnKeyDown(KeyEventArgs e)
        {
        }
        public virtual void DrawBackground(Graphics g)
        {
        }
        public virtual void DrawBackgroundImage(Graphics g, Rectangle rect)
        {
        }
        /// <summary>
        /// OnPaint(Graphics) and DrawBackground are the drawing override points, and
        /// skCellBatteryBar replaces both.
        /// </summary>
        public virtual void OnPaint(Graphics g)
        {
        }
        object SuperView;
        string SuperViewLayerName;
        object tViewController;
        Type[] Tmp_viewTypes;
        object Tmp_viewParas;
        Rectangle rectInvalidate;
    }
}
