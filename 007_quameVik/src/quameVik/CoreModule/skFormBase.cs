/*
 * Gives a borderless form its own move and resize behavior. A press in Normal state runs
 * SetMouseState, which sorts the point into a corner, edge or middle zone using mDiffW, mDiffH and
 * skMoveHeight, sets the cursor, and records mMouseLocation and mMouseAction. OnMouseDown then
 * either asks WinMsg subscribers to move the window, or releases capture and sends a gvSysComand
 * built from mMouseAction so the system runs the resize. While the button stays down, OnMouseMove
 * also drags the form by hand. WndProc raises WinMsg for every message and answers gvWmNcHitTest
 * itself, reporting the outer strips as resize borders.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Design;
using System.ComponentModel;

namespace quameVik.CoreModule
{
    public class skFormBase : Form
    {
        /// <summary>
        /// Raised synchronously on the UI thread in two places: by WndProc once per message, before
        /// any handling, and by OnMouseDown with a gvSysComand/gvScMove pair when a middle-zone
        /// press should start a move.
        /// </summary>
        public event EventHandler<WinMsg> WinMsg;

        /// <summary>
        ///  获取屏幕的DPI
        /// </summary>
        [Browsable(false)]
        public int Dpi { get; private set; }

        /// <summary>
        /// 设置DPI
        /// </summary>
        /// <param name="value">DPI值</param>
        public void SetDpi(int value)
        {
            //设置DPI值
            Dpi = value;
        }
        /// <summary>
        /// 获取窗体是否组已经显示
        /// </summary>
        [Browsable(false)]
        public bool HasShown { get; protected set; } = true;

        /// <summary>
        /// 控件的原始尺寸
        /// </summary>
        [Browsable(false)]
        public Size OriginalSize { get; set; } = new Size();

        public skFormBase()
        {

        }

        #region Property
        /// <summary>
        /// Shares its backing field with mCanBeMove. When it is false, OnMouseDown forces
        /// mMouseAction to NotResize, so a press starts neither a move nor a system resize, and
        /// OnMouseMove never repositions the form.
        /// </summary>
        [Description("窗体在无边框的样式时，是否可以通过鼠标移动")]
        public virtual bool skCanbeMove
        {
            get { return mCanBeMove; }
            set { mCanBeMove = value; }
        }

        public virtual bool skCanResize
        {
            get { return mCanResize; }
            set { mCanResize = value; }
        }
        public virtual bool skCanClick
        {
            get { return mCanClick; }
            set { mCanClick = value; }
        }
        /// <summary>
        /// Height of the top and bottom bands in SetMouseState: a point above it, or below Height
        /// minus it, counts as a corner or a top/bottom edge; the rest counts as a side or the
        /// middle.
        /// </summary>
        public virtual int skMoveHeight
        {
            get { return mMoveHeight; }
            set { mMoveHeight = value; }
        }

        /// <summary>
        /// Typed as object; OnTitleBarDoubleClick stores the boxed Location and Size here before
        /// maximizing and hands them to skPoint.SetFormLocation and skSize.SetFormSize when
        /// restoring. Both stay null until the first maximize through that method.
        /// </summary>
        public object LastMaximizedLocation { get; set; }
        public object LastMaximizeSize { get; set; }

        public new FormWindowState WindowState
        {
            get { return base.WindowState; }
            set { base.WindowState = value; }
        }

        protected bool mCanBeMove = true;
        protected bool mCanResize = true;
        protected bool mCanClick = true;

        /// <summary>
        /// Width and height of the grab strip in pixels. They start at 5, then each press or move
        /// replaces them with the larger of SizingBorderWidth and the matching BorderSize; with
        /// SizingBorderWidth 4 and BorderSize 1, both become 4.
        /// </summary>
        protected int mDiffW = 5;
        protected int mDiffH = 5;

        protected Point mMousePoint = new Point();
        protected bool mIsMouseDown = false;
        protected int mMoveHeight = skConst.TportflionMoveHeight;
        /// <summary>
        /// Written together with mMouseLocation by SetMouseState. Its integer value is added to
        /// 0xF000 to form the resize command in OnMouseDown, and NotResize marks the press as a
        /// move.
        /// </summary>
        protected skMouseAction mMouseAction = skMouseAction.NotResize;
        protected skImageAlignment mMouseLocation = skImageAlignment.mNone;
        /// <summary>
        /// Snapshot of the form size at press time, with origin (0,0). OnMouseMove keeps dragging
        /// only while it still covers the current size, and empties it once the form is larger,
        /// which stops dragging until the next press resets it.
        /// </summary>
        protected Rectangle mFormRect = new Rectangle();
        protected Rectangle mScreenRect = new Rectangle();
        protected Size mOriginalSize;
        #endregion

        #region Event
        /// <summary>
        /// Reclassifies the last press point first, so the cursor and mMouseLocation match it. When
        /// resizing is allowed, a Normal window records its location and size and then maximizes.
        /// Any other state returns to Normal before the saved size and location are applied, so
        /// they act on the restored window.
        /// </summary>
        protected virtual void OnTitleBarDoubleClick()
        {

            SetMouseState(mMousePoint);
            if (skCanResize)
            {
                if (WindowState == FormWindowState.Normal)
                {
                    LastMaximizedLocation = Location;
                    LastMaximizeSize = Size;
                    WindowState = FormWindowState.Maximized;
                }
                else
                {
                    WindowState = FormWindowState.Normal;
                    Size = skSize.SetFormSize(LastMaximizeSize);
                    Location = skPoint.SetFormLocation((LastMaximizedLocation));
                }
            }
        }

        protected virtual void OnActiveApp()
        {

        }

        #region 鼠标事件

        /// <summary>
        /// 鼠标按下
        /// 开始窗体移动，调整大小。保存状态
        /// </summary>
        /// <param name="e">传入参数</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            mDiffW = Math.Max(SystemInformation.SizingBorderWidth, SystemInformation.BorderSize.Width);
            mDiffH = Math.Max(SystemInformation.SizingBorderWidth, SystemInformation.BorderSize.Height);

            // A maximized or minimized window ignores the press entirely; returning here also
            // skips base.OnMouseDown, so MouseDown subscribers are not notified.
            if (WindowState != FormWindowState.Normal)
            {
                return;
            }

            SetMouseState(new Point(e.X, e.Y));

            mMousePoint = new Point(e.X, e.Y);
            mIsMouseDown = true;

            //设置当前窗体坐标范围
            mFormRect = new Rectangle(0, 0, Width, Height);

            // 书写自定义的拖拽所使用的API
            if (!mCanBeMove)
            {
                // Dropping the zone here means neither branch below can fire while moving is off,
                // so the press only reaches base.OnMouseDown.
                mMouseAction = skMouseAction.NotResize;
            }


            // A middle-zone press hands the move to WinMsg subscribers. With none attached,
            // nothing happens here, and only the manual drag in OnMouseMove moves the form.
            if (skCanbeMove && mMouseAction == skMouseAction.NotResize)
            {
                if (WinMsg != null)
                {
                    WinMsg(this, new WinMsg(WindowMessages.gvSysComand, (IntPtr)WindowMessages.gvScMove));
                }
            }
            else if (mMouseAction != skMouseAction.NotResize)
            {
                // Capture is released before the command is sent so the system sizing loop can
                // take over the mouse. The command is 0xF000 plus the integer value of
                // mMouseAction, so an action valued 8 sends 0xF008.
                skApi.ReleaseCapture();//移动姿态发生变化,说明取消了上次的调整
                skApi.SendMessage(Handle, WindowMessages.gvSysComand, (IntPtr)(int)mMouseAction + 0xf000, IntPtr.Zero);
            }

            base.OnMouseDown(e);
        }

        /// <summary>
        /// 鼠标移动
        /// </summary>
        /// <param name="e">传入参数</param>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            mDiffW = Math.Max(SystemInformation.SizingBorderWidth, SystemInformation.BorderSize.Width);
            mDiffH = Math.Max(SystemInformation.SizingBorderWidth, SystemInformation.BorderSize.Height);
            //计算当前窗口是否发生移动或改变大小
            if (skCanbeMove && mIsMouseDown && mFormRect.X == 0 && mFormRect.Y == 0 && mFormRect.Width >= Width && mFormRect.Height >= Height)
            {
                //窗体位置发生移动
                int differX = Cursor.Position.X - mMousePoint.X;
                int differY = Cursor.Position.Y - mMousePoint.Y;
                // Dragging continues only while mFormRect still spans the form; once the form is
                // bigger than at press time, the else branch empties it. The new top-left is the
                // screen cursor minus the client press point: a cursor at (500,300) pressed at
                // (40,10) puts the form at (460,290), keeping the grabbed point under the pointer.
                Location = new Point(differX, differY);

            }
            else if (skCanbeMove && mIsMouseDown)
            {
                //结束窗体移动或改变大小后清理数据
                mFormRect = new Rectangle();
            }

            base.OnMouseMove(e);
        }

        /// <summary>
        /// 鼠标抬起
        /// </summary>
        /// <param name="e">鼠标按键</param>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            mIsMouseDown = false;
            base.OnMouseUp(e);
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            // SetMouseState runs only on press and double-click, so a sizing cursor it set would
            // otherwise stay on the form after the pointer comes back.
            Cursor = Cursors.Default;

            base.OnMouseLeave(e);
        }

        protected virtual void OnUserResizeForm()
        {

        }

        /// <summary>
        /// Identity by default; ResizeForm passes the target offset through it first, so an
        /// override can clamp the position.
        /// </summary>
        protected virtual Point CheckScreenPosition(Point oldPos)
        {
            return oldPos;
        }

        protected virtual Rectangle CheckScreenRectOnResize(Rectangle rectClient)
        {
            return rectClient;
        }

        /// <summary>
        /// 调整窗体尺寸
        /// </summary>
        /// <param name="pos">当前窗体位置</param>
        protected virtual void ResizeForm(Point pos)
        {
            Rectangle rectClient = skCommon.GetClientRectangle(this);

            //屏幕边缘检测：窗体位置判断
            pos = CheckScreenPosition(pos);

            //客户端边缘检测：窗体大小、新的客户端位置
            Rectangle tmpRect = CheckScreenRectOnResize(rectClient);

            // Every corner zone places the form at rectClient's top-left shifted by pos: Left 100,
            // Top 50 and pos (10,-5) give (110,45). Edge zones and mNone match no case and leave
            // Location unchanged.
            switch (mMouseLocation)
            {
                case skImageAlignment.TopLeft:
                    //设置位置
                    Location = new Point(rectClient.Left + pos.X, rectClient.Top + pos.Y);
                    break;
                case skImageAlignment.BottomLeft:
                    //设置位置
                    Location = new Point(rectClient.Left + pos.X, rectClient.Top + pos.Y);
                    break;
                case skImageAlignment.TopRight:
                    //设置位置
                    Location = new Point(rectClient.Left + pos.X, rectClient.Top + pos.Y);
                    break;
                case skImageAlignment.BottomRight:
                    //设置位置
                    Location = new Point(rectClient.Left + pos.X, rectClient.Top + pos.Y);
                    break;

            }
        }

        /// <summary>
        /// 设置窗体边缘
        /// </summary>
        /// <param name="pos">当前鼠标位置</param>
        protected virtual void SetFormFrame(Point pos)
        {
            Rectangle rectScreen = skCommon.GetScreenRectangle();
            Rectangle rectClient = skCommon.GetScreenRectangle(this);

            //设置窗体大小调整边界,只有在白色范围内才设置窗体调整的上下左右边界，否则设置为四个角边界。
            if (this.Dock == DockStyle.None)
            {
                // If the screen rectangle holds the form's rectangle, the top-left jumps to pos.
                // Otherwise, a pos left of the screen pins Left to the screen edge, and a pos that
                // would push the form past the right edge pins the form to that edge.
                if (rectScreen.Contains(rectClient))
                {
                    Left = pos.X;
                    Top = pos.Y;
                }
                else if (pos.X < rectScreen.Left)
                {
                    Left = rectScreen.Left;
                }
                else if (rectScreen.Right - rectClient.Width < pos.X)
                {
                    // The overhang is measured before moving: a screen right of 1920 and a form
                    // right of 2000 with width 400 give offset 80, then Left 1520 and Width 320,
                    // so the form ends at 1840.
                    int offset = rectClient.Right - rectScreen.Right;
                    Left = rectScreen.Right - rectClient.Width;
                    Width -= offset;
                }
            }
        }

        /// <summary>
        /// 设置鼠标状态
        /// 
        /// </summary>
        /// <param name="pos">当前鼠标位置</param>
        protected virtual void SetMouseState(Point pos)
        {
            //现在非全屏
            pos.X = pos.X > Width - mDiffW ? Width : pos.X + mDiffW;
            // Each coordinate is pushed inward by the grab width, or set to the full size when it
            // is already within that width of the far edge: with Width 400 and mDiffW 5, X 2
            // becomes 7 and X 398 becomes 400.
            pos.Y = pos.Y > Height - mDiffH ? Height : pos.Y + mDiffH;

            // Zones use the shifted values. The columns are the left strip (0, mDiffW), the right
            // strip (Width - mDiffW, Width) and the middle; the rows split at mMoveHeight and at
            // Height - mMoveHeight. A value exactly on a bound, such as X equal to Width after
            // clamping, matches no branch and keeps the previous cursor, mMouseLocation and
            // mMouseAction.
            if (0 < pos.X && pos.X < mDiffW)
            {
                //如果Y轴各于移动控制区域
                if (pos.Y > 0 && pos.Y < mMoveHeight)
                {
                    Cursor = skCursor.SizeNWSE;
                    mMouseLocation = skImageAlignment.TopLeft;
                    mMouseAction = skMouseAction.TopLeft;
                }
                else if (pos.Y > mMoveHeight && pos.Y < Height - mMoveHeight)
                {
                    Cursor = skCursor.SizeWE;
                    mMouseLocation = skImageAlignment.LeftFill;
                    mMouseAction = skMouseAction.Left;
                }
                else if (pos.Y > Height - mMoveHeight && pos.Y < Height)
                {
                    Cursor = skCursor.SizeNESW;
                    mMouseLocation = skImageAlignment.BottomLeft;
                    mMouseAction = skMouseAction.BottomLeft;
                }
            }
            else if (Width - mDiffW < pos.X && pos.X < Width)
            {

                //如果Y轴各于移动控制区域
                if (0 < pos.Y && pos.Y < mMoveHeight)
                {
                    Cursor = skCursor.SizeNESW;
                    mMouseLocation = skImageAlignment.TopRight;
                    mMouseAction = skMouseAction.TopRight;
                }
                else if (pos.Y > mMoveHeight && pos.Y < Height - mMoveHeight)
                {
                    Cursor = skCursor.SizeWE;
                    mMouseLocation = skImageAlignment.RightFill;
                    mMouseAction = skMouseAction.Right;
                }
                else if (Height - mMoveHeight < pos.Y && pos.Y < Height)
                {
                    Cursor = skCursor.SizeNWSE;
                    mMouseLocation = skImageAlignment.BottomRight;
                    mMouseAction = skMouseAction.BottomRight;
                }
            }
            else if (pos.X > mDiffW && pos.X < Width - mDiffW)
            {
                if (0 < pos.Y && pos.Y < mMoveHeight)
                {
                    Cursor = skCursor.SizeNS;
                    mMouseLocation = skImageAlignment.TopFill;
                    mMouseAction = skMouseAction.Top;
                }
                else if (pos.Y > mMoveHeight && pos.Y < Height - mMoveHeight)
                {
                    Cursor = skCursor.Default;
                    mMouseLocation = skImageAlignment.mNone;
                    mMouseAction = skMouseAction.NotResize;
                }
                else if (pos.Y > Height - mMoveHeight && pos.Y < Height)
                {
                    Cursor = skCursor.SizeNS;
                    mMouseLocation = skImageAlignment.BottomFill;
                    mMouseAction = skMouseAction.Bottom;
                }
            }
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
        }
        #endregion
        #endregion
        #region 窗体消息事件重写

        /// <summary>
        /// 窗体消息
        /// </summary>
        /// <param name="m"></param>
        protected override void WndProc(ref Message m)
        {
            // Subscribers see every message, including the hit tests answered below. WinMsg is
            // built from a copy of the Message struct, so changes a handler makes never reach m.
            if (WinMsg != null)
            {
                WinMsg(this, new WinMsg(m));
            }
            switch (m.Msg)
            {
                // Hit tests never reach base.WndProc, so the code WmNcHitTest sets is the final
                // answer for the whole form.
                case WindowMessages.gvWmNcHitTest:
                    WmNcHitTest(ref m);
                    break;
                default:
                    base.WndProc(ref m);
                    break;
            }
        }

        protected void OnWndProc(ref Message m)
        {
            base.WndProc(ref m);
        }

        /// <summary>
        /// 窗体鼠标消息
        /// </summary>
        /// <param name="m"></param>
        protected virtual void WmNcHitTest(ref Message m)
        {
            //窗体客户端区域
            Rectangle bounds = Bounds;
            //窗体鼠标坐标
            Point vPoint = new Point((short)((long)m.LParam & 0xFFFF), (short)(((long)m.LParam >> 16) & 0xFFFF));
            //位置转换
            vPoint.Offset(-bounds.X, -bounds.Y);

            // LParam holds screen coordinates, X in the low 16 bits and Y in the high 16. Each is
            // cast to short so points left of or above the primary monitor stay negative, and
            // subtracting the Bounds origin makes them form-relative. With bounds at (1000,600)
            // sized 400x300 and both grab widths 5, a cursor at (1398,899) becomes (398,299) and
            // lands in the bottom-right corner.
            IntPtr hitTest;

            // Corners are tested first as mDiffW by mDiffH squares, then the right, left, top and
            // bottom strips; anything else is client area. The top tests require Y above 0, while
            // the left tests accept X equal to 0, and the side strips have no Y limits.
            if ((bounds.Width - mDiffW < vPoint.X) && (bounds.Height - mDiffH < vPoint.Y) && (vPoint.X < bounds.Width) && (vPoint.Y < bounds.Height))
                hitTest = (IntPtr)WM_NCHITTEST.HTBOTTOMRIGHT;
            else if ((vPoint.X < mDiffW) && (bounds.Height - mDiffH < vPoint.Y) && (vPoint.X > -1) && (vPoint.Y < bounds.Height))
                hitTest = (IntPtr)WM_NCHITTEST.HTBOTTOMLEFT;
            else if ((vPoint.X < mDiffW) && (0 < vPoint.Y) && (vPoint.X > -1) && (vPoint.Y < mDiffH))
                hitTest = (IntPtr)WM_NCHITTEST.HTTOPLEFT;
            else if ((bounds.Width - mDiffW < vPoint.X) && (0 < vPoint.Y) && (vPoint.X < bounds.Width) && (vPoint.Y < mDiffH))
                hitTest = (IntPtr)WM_NCHITTEST.HTTOPRIGHT;
            else if (bounds.Width - mDiffW < vPoint.X && vPoint.X < bounds.Width)
                hitTest = (IntPtr)WM_NCHITTEST.HTRIGHT;
            else if (vPoint.X < mDiffW && vPoint.X >= 0)
                hitTest = (IntPtr)WM_NCHITTEST.HTLEFT;
            else if (0 < vPoint.Y && vPoint.Y < mDiffH)
                hitTest = (IntPtr)WM_NCHITTEST.HTTOP;
            else if (bounds.Height - mDiffH < vPoint.Y && vPoint.Y < bounds.Height)
                hitTest = (IntPtr)WM_NCHITTEST.HTBOTTOM;
            else
                hitTest = (IntPtr)WM_NCHITTEST.HTCLIENT;

            // No point is ever reported as caption, so the system never starts a move from a hit
            // test; moving goes through OnMouseDown and OnMouseMove instead.
            m.Result = hitTest;
        }

        #endregion

        #region 窗体事件
        protected override void OnShown(EventArgs e)
        {
            HasShown = true;
            base.OnShown(e);
        }
        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            base.OnFormClosing(e);
        }
        #endregion

        #region DPI 变更事件
        public virtual void OnDpiChanged(object sender, WinMsg e)
        {
        }
        #endregion
    }
}
