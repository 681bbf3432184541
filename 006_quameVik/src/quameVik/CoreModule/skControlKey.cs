using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace quameVik.CoreModule
{
    public class skControlKey : skButton
    {
        #region"常量"
        /// <summary>
        /// Defaults for the per-item minimum size that Add copies into each new item; N is the
        /// inset CheckCanResize subtracts from a corner coordinate when it places the 5x5 grab box.
        /// </summary>
        private const int MenuMinHeight = 16;
        private const int MenuMinWidth = 28;
        private const int N = 5;
        #endregion

        #region"可设置属性"

        /// <summary>
        /// Instance copies of the minimum sizes, read only by Add.
        /// </summary>
        private int mMenuMinHeight = MenuMinHeight;
        private int mMenuMinWidth = MenuMinWidth;
        /// <summary>
        /// Per-type box sizes. Add uses the FullScreen, Aim, MouseKey, MoveKey, ControlOfCharacter
        /// and SkillKey sizes as a new item's starting KeyRect size, with SkillKey for any other
        /// type. A resize in OnMouseMove caps width and height at the FullScreen, SkillKey, Aim and
        /// ControlOfCharacter sizes for those types, and at the larger Inter sizes for mouse and
        /// move types.
        /// </summary>
        private Size mGameFullScreenSize = new Size(20, 20);
        private Size mGameSkillKeySize = new Size(61, 61);
        private Size mGameAimKeySize = new Size(95, 61);
        private Size mGameMouseKeySize = new Size(213, 195);
        private Size mGameMouseInterSize = new Size(291, 239);
        private Size mGameMoveKeySize = new Size(213, 213);
        private Size mGameMoveInterSize = new Size(291, 291);
        private Size mControlOfCharacterKeySize = new Size(100, 50);

        /// <summary>
        /// The control's own type, separate from each item's skControlType. It decides the
        /// close-button shape in GetCloseRect, which conflict event fires on mouse down, the resize
        /// caps, list reordering for mouse-key boxes and top-aligned text in DrawKeyText.
        /// </summary>
        private skKeyType mskControlType;
        /// <summary>
        /// Chooses the close item's key text, "X" when true and "+" when false. When false, losing
        /// focus also restores a resized item's AreaRect from AreaRectCopy.
        /// </summary>
        private bool mskOpenMapping = true;
        private bool mskShowKeys = true;
        /// <summary>
        /// Master switch for mouse editing, resize handles, the focus-loss reset and caret
        /// blinking.
        /// </summary>
        private bool mskIsEditing = true;
        /// <summary>
        /// Holds the same List object passed to SetListKey, so the in-place Remove and Add calls
        /// here change the caller's list. Null means no boxes: lookups then return null and the
        /// paint and hover scans are skipped.
        /// </summary>
        private List<skKeyItem> mskListKeyItem;
        private System.Drawing.Drawing2D.GraphicsPath graph;
        private List<skPoint> listPoints;
        /// <summary>
        /// Key text of the box waiting for a new key. While it is non-empty, OnMouseDown does
        /// nothing beyond the base call and OnMouseUp's armed branch returns early. OnKeyDown uses
        /// it to find the box and resets it to empty once a box was found.
        /// </summary>
        private string mskCurrentItemText = string.Empty;
        /// <summary>
        /// The box whose corner was grabbed, set by OnMouseDown and by Add; OnMouseMove reshapes it
        /// while mskIsResizing is true.
        /// </summary>
        private skKeyItem mskResizeKeyItem;
        /// <summary>
        /// The box being dragged; a single press sets only one of this and mskResizeKeyItem.
        /// </summary>
        private skKeyItem mskMoveKeyItem;
        /// <summary>
        /// The box under the pointer. It gets resize handles even when the control is unfocused,
        /// and white side-label text in assembly mode.
        /// </summary>
        private skKeyItem mskHoverKeyItem;
        private skImageAlignment mskImageAlignment;
        /// <summary>
        /// True from a corner press until mouse up or focus loss; while true, hover tracking and
        /// the mouse-leave hover reset are skipped.
        /// </summary>
        private bool mskIsResizing = false;
        /// <summary>
        /// Grab box of the last corner hit found by CheckCanResize.
        /// </summary>
        private Rectangle mResizeRect;
        /// <summary>
        /// Last close rectangle that CheckInCloseRect found under the pointer; a miss does not
        /// clear it.
        /// </summary>
        private Rectangle mHoverRect;
        /// <summary>
        /// Armed rectangle for the current press: the close item's rectangle after a press on it,
        /// or the grab box once a resize moves, and Empty otherwise. OnMouseUp takes its
        /// drag-ending branch only when it is Empty, and DrawResizeHandles fills a handle whose
        /// rectangle equals it.
        /// </summary>
        private Rectangle mActiveRect;
        /// <summary>
        /// Pointer position from the previous drag event, so each move applies only the step since
        /// then. It is also the anchor that GetCloseRect turns into the close hit area.
        /// </summary>
        private Point moveStartPoint;
        #endregion

        #region"固定属性"
        /// <summary>
        /// Marker colour written by OnKeyDown on a box whose new key clashes with another box.
        /// </summary>
        protected Color mBorderStrokeColorSelect = Color.FromArgb(255, 190, 8);
        /// <summary>
        /// Colour given to each pending error box when an empty-space click acknowledges the
        /// conflicts.
        /// </summary>
        protected Color mBorderStrokeColorError = Color.FromArgb(198, 41, 0);
        protected Color mTextBackColor = Color.FromArgb(89, 89, 89);
        protected Color mTextBackColorEdited = Color.FromArgb(198, 41, 0);
        protected Color mCloseFillColor = Color.FromArgb(202, 29, 16);
        protected Color mCloseFillColorFocus = Color.FromArgb(228, 38, 22);
        protected Color mBackgroundColorShadowEditing = Color.FromArgb(122, 122, 122);
        #endregion

        #region"临时属性"
        /// <summary>
        /// These three fields are passed by reference to DrawFillEllipse when the close button is
        /// drawn.
        /// </summary>
        private string mMaskText = string.Empty;
        private Font fText = new System.Drawing.Font("微软雅黑", 10.0F, FontStyle.Regular);
        private Color mUseLastBackColor = Color.Empty;
        private bool mskIsMoving;
        private bool mskIsAdding;
        #endregion

        #region"事件定义"
        /// <summary>
        /// Raised after an empty-space click acknowledges conflicts on a SkillKey or Normal
        /// control. The sender is this control's Parent, not the control itself.
        /// </summary>
        public event EventHandler KeyComflictCallback;
        private void OnKeyComflictCallback(EventArgs e)
        {
            // Copying the delegate to a local before the null check means a concurrent unsubscribe
            // cannot leave a null between the test and the call.
            EventHandler handler = KeyComflictCallback;
            if (handler != null)
                handler(this.Parent, e);
        }

        /// <summary>
        /// Counterpart of KeyComflictCallback for Aim, MouseKey and MoveKey controls, also sent
        /// with Parent as sender.
        /// </summary>
        public event EventHandler HotKeyComflictCallback;
        private void OnHotKeyComflictCallback(EventArgs e)
        {
            EventHandler handler = HotKeyComflictCallback;
            if (handler != null)
                handler(this.Parent, e);
        }

        /// <summary>
        /// Unlike the two conflict events, this one passes the control itself as sender.
        /// </summary>
        public event EventHandler ListKeyCallback;
        private void OnListKeyCallback(EventArgs e)
        {
            EventHandler handler = ListKeyCallback;
            if (handler != null)
                handler(this, e);
        }
        #endregion

        [Browsable(false)]
        public Color skBackgroundColorShadowEditing
        {
            get { return mBackgroundColorShadowEditing; }
            set { mBackgroundColorShadowEditing = value; }
        }

        [Browsable(false)]
        public virtual skKeyType skKeyType
        {
            get { return mskControlType; }
            set { mskControlType = value; }
        }

        [Browsable(false)]
        public virtual bool skOpenMapping
        {
            get { return mskOpenMapping; }
            set { mskOpenMapping = value; }
        }

        [Browsable(false)]
        public virtual bool skShowKeys
        {
            get { return mskShowKeys; }
            set { mskShowKeys = value; }
        }

        [Browsable(false)]
        public virtual bool skIsEditing
        {
            get { return mskIsEditing; }
            set { mskIsEditing = value; }
        }

        /// <summary>
        /// Setting a box's key text here starts key capture: mouse editing pauses, and the next
        /// accepted key from OnKeyDown goes to that box.
        /// </summary>
        public string CurrentItemText
        {
            get { return mskCurrentItemText; }
            set { mskCurrentItemText = value;  }
        }

        /// <summary>
        /// Returns the stored list itself, not a copy, so callers see the edited boxes and can
        /// change them.
        /// </summary>
        public virtual List<skKeyItem> GetListKey()
        {
            return mskListKeyItem;
        }

        public virtual void SetListKey(List<skKeyItem> list)
        {
            mskListKeyItem = list;
        }

        /// <summary>
        /// Read-only in effect: the getter returns the inverse of skIsUseAssembly and the setter
        /// discards the value.
        /// </summary>
        [Browsable(false)]
        public virtual bool skCanEdit
        {
            get { return !skIsUseAssembly; }
            set{}
        }

        /// <summary>
        /// Same pattern. DrawKeyRect reads this to decide whether to cross each box with diagonals.
        /// </summary>
        [Browsable(false)]
        public virtual bool skCanDrawLine
        {
            get { return !skIsUseAssembly; }
            set { }
        }

        public Color skBorderStrokeColorError
        {
            get { return mBorderStrokeColorError; }
            set { mBorderStrokeColorError = value; }
        }

        public Color skBorderStrokeColorSelect
        {
            get { return mBorderStrokeColorSelect; }
            set { mBorderStrokeColorSelect = value; }
        }

        public Color skCloseFillColorFocus
        {
            get { return mCloseFillColorFocus; }
            set { mCloseFillColorFocus = value; }
        }

        public Color skCloseFillColor
        {
            get { return mCloseFillColor; }
            set { mCloseFillColor = value; }
        }

        public Color skTextBackColor
        {
            get { return mTextBackColor; }
            set { mTextBackColor = value; }
        }

        public string MaskText
        {
            get { return mMaskText; }
            set { mMaskText = value; }
        }

        /// <summary>
        /// Linear search by exact Key text. With duplicates the first box in list order wins, and a
        /// null list or no match gives null. The close item is found this way by its "X" or "+"
        /// text.
        /// </summary>
        private skKeyItem GetCurrentItem(string key)
        {
            if (mskListKeyItem != null)
            {
                foreach (skKeyItem item in mskListKeyItem)
                {
                    if (item.Key == key)
                    {
                        return item;
                    }
                }
            }
            return null;
        }

        #region Check
        /// <summary>
        /// Claiming every dialog key as processed stops the base dialog-key handling, such as focus
        /// movement, from acting while this control has focus.
        /// </summary>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            return true;
        }

        /// <summary>
        /// Leaving the control clears the hover and repaints only if something was hovered. During
        /// a resize it does nothing, and the hover box stays set.
        /// </summary>
        protected override void OnMouseLeave(EventArgs e)
        {
            if (mskIsResizing == false)
            {
                Boolean blnRefresh = false;

                if (mskHoverKeyItem != null)
                {
                    blnRefresh = true;
                }
                mskHoverKeyItem = null;

                if (blnRefresh == true)
                {
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Updates the hover box as a side effect and raises blnRefresh only when the hover
        /// changes: a hit on a new box sets it and a miss clears it. Because a miss clears the
        /// hover, scanning [A, B] while B is hovered and under the pointer first clears it on A and
        /// then sets it again on B, so blnRefresh ends true. A null item returns false and leaves
        /// the hover alone.
        /// </summary>
        protected bool CheckRectContains(skKeyItem item, System.Drawing.Point pos , ref Boolean blnRefresh)
        {
            if (item == null) 
            {
                return false;
            }

            if (item.ActualRect.Contains(pos))
            {
                if (mskHoverKeyItem != item)
                {
                    mskHoverKeyItem = item;

                    blnRefresh = true;
                }
                return true;
            }
            else 
            {
                if (mskHoverKeyItem != null) 
                {
                    blnRefresh = true;
                }
                mskHoverKeyItem = null;
                return false;
            }
        }

        /// <summary>
        /// Hit test that also records the hit rectangle in mHoverRect; a miss leaves mHoverRect
        /// unchanged.
        /// </summary>
        protected bool CheckInCloseRect(System.Drawing.Rectangle rect, System.Drawing.Point pos)
        {
            if (rect.Contains(pos))
            {
                mHoverRect = rect;
                return true;
            }
            return false;
        }

        /// <summary>
        /// Caret upkeep, done once per call. While unfocused, the caret is forced visible with a
        /// single repaint. While focused and editing, visibility flips and mBlinkingCount resets to
        /// 0 whenever mBlinKingInterval is at least mBlinkingCount; otherwise the counter just
        /// grows.
        /// </summary>
        protected override void ShowCaret()
        {
            if (mFocused == true)
            {
                if (mskIsEditing == true && mBlinKingInterval >= mBlinkingCount)
                {
                    if (mCaretVisible == true) mCaretVisible = false;
                    else mCaretVisible = true;
                    mBlinkingCount = 0;
                    Refresh();
                }
                else
                {
                    mBlinkingCount++;
                }
            }
            else
            {
                if (mCaretVisible == false)
                {
                    mCaretVisible = true;
                    Refresh();
                }
            }
        }

        /// <summary>
        /// A point counts as a resize grab when it lies closer than GetResizeRadius(item) to the arc point of
        /// any corner. Corners are tested in the order top-left, bottom-left, top-right,
        /// bottom-right, and the first hit sets mResizeRect to the 5x5 box just inside that corner.
        /// The right and bottom edges use Width - 1 and Height - 1 because X + Width is already
        /// outside the item.
        /// </summary>
        protected bool CheckCanResize(skKeyItem item,System.Drawing.Point pos)
        {
            bool bl = false;

            int in_radius = GetResizeRadius(item);

            // top left arc
            if (skGetDistance(this.GetArcTopLeftPoint(item.X, item.Y, GetResizeRadius(item)), pos) < in_radius)
            {
                // Worked example for a box at (100, 50) sized 61x61: the top-left grab box is (95,
                // 45, 5, 5). It covers x 95 to 99 and y 45 to 49, just above and left of the box's
                // first pixel at (100, 50).
                mResizeRect = new Rectangle(item.X - N, item.Y - N, 5, 5);
                bl = true;
            }
            else if (skGetDistance(this.GetArcBottomLeftPoint(item.X, (item.Y + item.Height) - 1, GetResizeRadius(item)), pos) < in_radius)
            {
                mResizeRect = new Rectangle(item.X - N, (item.Y + item.Height) - N - 1, 5, 5);
                bl = true;
            }
            else if (skGetDistance(this.GetArcTopRightPoint((item.X + item.Width) - 1, item.Y, GetResizeRadius(item)), pos) < in_radius)
            {
                mResizeRect = new Rectangle(((item.X + item.Width) - N) - 1, item.Y - N, 5, 5);
                bl = true;
            }
            else if (skGetDistance(this.GetArcBottomRightPoint((item.X + item.Width) - 1, (item.Y + item.Height) - 1, GetResizeRadius(item)), pos) < in_radius)
            {
                // Same box: the bottom-right grab box is (155, 105, 5, 5), because 100 + 61 - 5 -
                // 1 = 155 and 50 + 61 - 5 - 1 = 105. It spans x 155 to 159, just inside the box's
                // last pixel column 160. Only the first corner that matches is recorded.
                mResizeRect = new Rectangle(((item.X + item.Width) - N) - 1, ((item.Y + item.Height) - N) - 1, 5, 5);
                bl = true;
            }
            return bl;
        }

        /// <summary>
        /// Close hit area built from an anchor point. SkillKey and Normal controls get a square of
        /// side 2 * OpenRadius centred on the anchor; every other type gets an OpenSize square
        /// whose top-left corner is the anchor. Callers pass moveStartPoint as the anchor.
        /// </summary>
        private Rectangle GetCloseRect(Point center)
        {
            if (this.skKeyType == skKeyType.GameSkillKey || this.skKeyType == skKeyType.Normal)
            {
                return new Rectangle(center.X - OpenRadius, center.Y - OpenRadius, OpenRadius * 2, OpenRadius * 2);
            }
            else
            {
                return new Rectangle(center.X, center.Y, OpenSize, OpenSize);
            }
        }
        #endregion
        #region Mouse
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            // During key capture the press is ignored after the base handler runs, so a box
            // waiting for a key cannot be moved or resized.
            if (mskCurrentItemText != string.Empty)
            {
                return;
            }
            if (mskShowKeys)
            {
                // Cleared first, so a press that arms nothing leaves it Empty and the release
                // takes OnMouseUp's drag-ending branch.
                this.mActiveRect = Rectangle.Empty;

                // The close button is an ordinary item in the list, found by its key text. A press
                // inside it only arms mActiveRect; the action waits for a release inside the same
                // rectangle. This check runs even when not editing and for any mouse button.
                String closeText = mskOpenMapping ? "X" : "+";
                skKeyItem item = this.GetCurrentItem(closeText);

                if (item != null) 
                {
                    if (CheckInCloseRect(item.ActualRect, e.Location)) 
                    {
                        this.mActiveRect = item.ActualRect;
                        return;
                    }
                }

                if (mskIsEditing && e.Button == MouseButtons.Left)
                {
                    if (this.mskListKeyItem != null)
                    {
                        // check resizing
                        if (mskIsResizing == false)
                        {
                            // Corner grabs are tested before bodies, so where a grab area overlaps
                            // a box the resize wins. The first item in list order whose corner
                            // matches is taken.
                            foreach (skKeyItem item1 in mskListKeyItem)
                            {
                                if (this.CheckCanResize(item1, e.Location))
                                {
                                    this.mskResizeKeyItem = item1;
                                    this.mskMoveKeyItem = null;
                                    this.mskIsResizing = true;

                                    // OnPaint draws in list order, so moving the grabbed mouse-key
                                    // box to the end paints it above the others. Returning right
                                    // after the Remove and Add means the foreach never advances
                                    // over the changed list.
                                    if (this.skKeyType == skKeyType.GameMouseKey) 
                                    {
                                        this.mskListKeyItem.Remove(item1);
                                        this.mskListKeyItem.Add(item1);
                                    }
                                    return;
                                }
                            }
                        }

                        // Body hit test: KeyRect is used in normal mode and ActualRect in assembly
                        // mode, and the first matching box in list order is taken.
                        skKeyItem mskMoveKeyItemTemp = null;

                        // check moving
                        foreach (skKeyItem item2 in mskListKeyItem)
                        {
                            if (skIsUseAssembly == false)
                            {
                                if (item2.KeyRect.Contains(e.Location))
                                {
                                    mskMoveKeyItemTemp = item2;
                                    break;
                                }
                            }
                            else
                            {
                                if (item2.ActualRect.Contains(e.Location))
                                {
                                    mskMoveKeyItemTemp = item2;
                                    break;
                                }
                            }
                        }

                        if (mskMoveKeyItemTemp != null)
                        {
                            mskResizeKeyItem = null;
                            mskMoveKeyItem = mskMoveKeyItemTemp;
                            // Start of a drag; OnMouseMove offsets KeyRect by each step measured
                            // from this point.
                            moveStartPoint = e.Location;
                            mskIsMoving = true;

                            // Same bring-to-front as for resizing, but only outside assembly mode.
                            // It runs after the loop has ended, so the list is not changed during
                            // enumeration.
                            if (this.skKeyType == skKeyType.GameMouseKey && skIsUseAssembly == false) 
                            {
                                this.mskListKeyItem.Remove(mskMoveKeyItemTemp);
                                this.mskListKeyItem.Add(mskMoveKeyItemTemp);
                            }
                            return;
                        }

                        // An empty-space click on a full-screen control does nothing further.
                        if (this.skKeyType != skKeyType.GameFullScreen)
                        {
                            // 全局配置只能有一个键,不允许增加其它键
                            if (this.mListErrorKeyItem != null && this.mListErrorKeyItem.Count > 0)
                            {
                                foreach (var errorItem in this.mListErrorKeyItem)
                                {
                                    errorItem.Color = mBorderStrokeColorError;
                                }

                                this.mListErrorKeyItem.Clear();
                                if (skKeyType == skKeyType.GameSkillKey || this.skKeyType == skKeyType.Normal)
                                {
                                    OnKeyComflictCallback(EventArgs.Empty);
                                }

                                if (skKeyType == skKeyType.GameAimKey || skKeyType == skKeyType.GameMouseKey || skKeyType == skKeyType.GameMoveKey)
                                {
                                    OnHotKeyComflictCallback(EventArgs.Empty);
                                }

                                this.Refresh();
                            }
                            else 
                            {
                                // A box is added at the click point only if at least 500 ms have
                                // passed since the previous empty-space click, and the timestamp
                                // is updated on every such click. Example: clicks at 0, 300 and
                                // 900 ms add a box at 0, skip 300, and add at 900, because 900 is
                                // not before 300 + 500 = 800.
                                DateTime currentTime = skGetTime.GetLocalTime();

                                // 两次点击时间超过500毫秒，处理点击事件
                                if (m_dtLastTime == null || currentTime.CompareTo(m_dtLastTime.Add(TimeSpan.FromMilliseconds(500))) >= 0)
                                {
                                    Add(this.skKeyType, e.Location);
                                }
                                m_dtLastTime = currentTime;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// A move does one of three things, in priority order: it drags the moving box, updates the
        /// hover while idle, or reshapes the box being resized. Nothing happens while keys are
        /// hidden.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            Boolean blnRefresh = false;

            if (mskShowKeys)
            {
                // A press on an item's body drags it with the pointer.
                if (this.mskIsMoving && this.mskMoveKeyItem != null)
                {
                    Rectangle rect = this.mskMoveKeyItem.KeyRect;
                    // The offset is the step since the previous event, and then the anchor
                    // advances. Example: anchor (10, 10) and pointer (14, 7) move KeyRect by (4,
                    // -3). The drag is not clamped to the control.
                    rect.Offset(e.X - this.moveStartPoint.X, e.Y - this.moveStartPoint.Y);
                    this.mskMoveKeyItem.KeyRect = rect;
                    this.moveStartPoint = e.Location;
                    this.Refresh();
                    return;
                }
                if (this.mskIsResizing == false)
                {
                    if (this.mskListKeyItem != null)
                    {
                        // While the pointer is in the close hit area, the hover box is left as it
                        // was and no repaint is requested.
                        if (this.CheckInCloseRect(this.GetCloseRect(this.moveStartPoint), e.Location))
                        {
                            return;
                        }

                        // Stops at the first box under the pointer; boxes before it may already
                        // have cleared the hover (see CheckRectContains).
                        foreach (skKeyItem item in mskListKeyItem)
                        {
                            if(CheckRectContains(item,e.Location,ref blnRefresh))
                            {

                                break;
                            }
                        }
                        if (blnRefresh == true)
                        {
                            this.Refresh();
                        }
                    }
                }
                else
                {
                    if (this.mskResizeKeyItem != null)
                    {
                        // Time of the latest resize step, stored on each move.
                        mskRecordTime = skGetTime.GetLocalTime();

                        // The item's bottom-right corner (X + Width, Y + Height) stays fixed, and
                        // the new rectangle spans from the pointer to it on whichever side the
                        // pointer is. Example: item (100, 50, 61, 61) gives corner (161, 111), and
                        // pointer (90, 40) yields (90, 40, 71, 71). A SkillKey control then caps
                        // this to (90, 40, 61, 61), keeping the left edge, so the right edge no
                        // longer meets the old corner.
                        int left = Math.Min(e.Location.X, this.mskResizeKeyItem.X + this.mskResizeKeyItem.Width);
                        int bottom = Math.Max(e.Location.Y, this.mskResizeKeyItem.Y + this.mskResizeKeyItem.Height);
                        int right = Math.Max(e.Location.X, this.mskResizeKeyItem.X + this.mskResizeKeyItem.Width);
                        int top = Math.Min(e.Location.Y, this.mskResizeKeyItem.Y + this.mskResizeKeyItem.Height);

                        Rectangle rect = new Rectangle(left, top, right - left, bottom - top);
                        // Outside assembly mode the margin counts on both sides of the minimum, so
                        // with mMinWidth 28 and mMargin 4 the width cannot drop below 36.
                        int mOffset = skIsUseAssembly ? 0 : mMargin;

                        // A pointer past the fixed corner gives a tiny rectangle, and these
                        // minimums then enlarge it. For example, pointer (170, 120) against corner
                        // (161, 111) gives 9x9.
                        if (rect.Width < (this.mskResizeKeyItem.mMinWidth + mOffset * 2))
                        {
                            rect.Width = this.mskResizeKeyItem.mMinWidth + mOffset * 2;
                        }

                        if (rect.Height < (this.mskResizeKeyItem.mMinHeight + mOffset * 2))
                        {
                            rect.Height = this.mskResizeKeyItem.mMinHeight + mOffset * 2;
                        }

                        // Per-type upper limits are applied after the minimums, so if a cap is
                        // below the minimum, the cap wins. A type not listed in this chain gets no
                        // cap.
                        if (this.skKeyType == skKeyType.GameFullScreen)
                        {
                            if (rect.Width > mGameFullScreenSize.Width)
                            {
                                rect.Width = mGameFullScreenSize.Width;
                            }
                            if (rect.Height > mGameFullScreenSize.Height)
                            {
                                rect.Height = mGameFullScreenSize.Height;
                            }
                        }
                        else if(skKeyType == skKeyType.GameSkillKey)
                        {
                            if (rect.Width > mGameSkillKeySize.Width)
                            {
                                rect.Width = mGameSkillKeySize.Width;
                            }
                            if (rect.Height > mGameSkillKeySize.Height)
                            {
                                rect.Height = mGameSkillKeySize.Height;
                            }
                        }
                        else if (skKeyType == skKeyType.GameAimKey)
                        {
                            if (rect.Width > mGameAimKeySize.Width)
                            {
                                rect.Width = mGameAimKeySize.Width;
                            }
                            if (rect.Height > mGameAimKeySize.Height)
                            {
                                rect.Height = mGameAimKeySize.Height;
                            }
                        }
                        else if (skKeyType == skKeyType.Normal)
                        {
                            if (rect.Width > mControlOfCharacterKeySize.Width)
                            {
                                rect.Width = mControlOfCharacterKeySize.Width;
                            }
                            if (rect.Height > mControlOfCharacterKeySize.Height)
                            {
                                rect.Height = mControlOfCharacterKeySize.Height;
                            }
                        }
                        else if (skKeyType == skKeyType.GameMouseKey)
                        {
                            if (rect.Width > mGameMouseInterSize.Width)
                            {
                                rect.Width = mGameMouseInterSize.Width;
                            }
                            if (rect.Height > mGameMouseInterSize.Height)
                            {
                                rect.Height = mGameMouseInterSize.Height;
                            }
                        }
                        else if (skKeyType == skKeyType.GameMoveKey)
                        {
                            if (rect.Width > mGameMoveInterSize.Width)
                            {
                                rect.Width = mGameMoveInterSize.Width;
                            }
                            if (rect.Height > mGameMoveInterSize.Height)
                            {
                                rect.Height = mGameMoveInterSize.Height;
                            }
                        }

                        // Outside assembly mode, X and Y go through skViewCommon.MinMax with the
                        // range mMargin to the far edge minus the size. Width and height are then
                        // trimmed so the right and bottom edges stay mMargin inside the control.
                        if (skIsUseAssembly == false)
                        {
                         rect.X = skViewCommon.MinMax(rect.X, mMargin, base.Width - mMargin - rect.Width);
                         rect.Y = skViewCommon.MinMax(rect.Y, mMargin, base.Height - mMargin - rect.Height);
                         rect.Width = Math.Min(base.Width - mMargin - rect.X, rect.Width);
                         rect.Height = Math.Min(base.Height - mMargin - rect.Y, rect.Height);
                        }

                        // ActualRect keeps the full rectangle. For a mouse-key item only the copy
                        // passed to SetAreaRect is squared to the shorter side, so 80x60 gives an
                        // ActualRect of 80x60 and an area of 60x60.
                        mskResizeKeyItem.ActualRect = rect;
                        
                        if (mskResizeKeyItem.skControlType == skKeyType.GameMouseKey) 
                        {
                            if(rect.Width != rect.Height)
                            {
                                int real = Math.Min(rect.Width, rect.Height);
                                rect.Width = real;
                                rect.Height = real;
                            }
                        }
                        this.mskResizeKeyItem.SetAreaRect(rect);

                    }
                    // The grab box becomes the armed rectangle. DrawResizeHandles can then fill
                    // the matching handle, and the release goes through OnMouseUp's armed branch
                    // rather than the drag-ending one.
                    this.mActiveRect = this.mResizeRect;
                    this.Refresh();
                }
            }
        }

        /// <summary>
        /// Sets the hover box to the last box in list order that contains the current cursor
        /// position, writes its item type to the console and repaints. If no box contains the
        /// cursor, the previous hover is kept.
        /// </summary>
        public void CheckCurrentItem()
        {
            if (this.mskListKeyItem != null)
            {
                foreach (skKeyItem current in this.mskListKeyItem)
                {
                    if (current.ActualRect.Contains(this.PointToClient(Control.MousePosition)))
                    {
                        this.mskHoverKeyItem = current;
                        Console.WriteLine(current.mskControlType + "");
                    }
                }
                this.Refresh();
            }
        }

        /// <summary>
        /// Focus loss abandons any drag or resize. With mapping off, the resized box's AreaRect is
        /// put back from AreaRectCopy.
        /// </summary>
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
            if (mskIsEditing)
            {
                if (this.mskResizeKeyItem != null && mskOpenMapping == false)
                {
                    this.mskResizeKeyItem.AreaRect = this.mskResizeKeyItem.AreaRectCopy;
                }
                this.mskIsResizing = false;
                this.mskResizeKeyItem = null;
                this.mskMoveKeyItem = null;
                this.mskHoverKeyItem = null;
                this.Refresh();
            }
        }

        /// <summary>
        /// Regaining focus while editing works out the hover box again from where the cursor is.
        /// </summary>
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (mskIsEditing)
            {
                this.CheckCurrentItem();
            }            
        }

        /// <summary>
        /// The release takes one of two branches depending on mActiveRect. Empty means a drag, a
        /// plain click or nothing: the dragged or resized box's font colour is set and both
        /// references are cleared. Non-empty means a close press or a resize: the close action
        /// fires only if the release is inside the armed rectangle and on the close item.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (this.mActiveRect == Rectangle.Empty)
            {
                base.OnMouseUp(e);
                if (mskResizeKeyItem != null || mskMoveKeyItem != null)
                {
                    // The affected box's font colour becomes the foreground colour when the
                    // control is focused, and gray otherwise.
                    for (int i = 0; i < mskListKeyItem.Count; i++)
                    {
                        if (mskListKeyItem[i] == mskResizeKeyItem || mskListKeyItem[i] == mskMoveKeyItem)
                        {
                            mskListKeyItem[i].FontColor = mFocused ? mForeColor : Color.Gray;
                        }
                    }
                }
                this.mskResizeKeyItem = null;
                this.mskMoveKeyItem = null;
            }
            else
            {
                if (mskCurrentItemText != string.Empty)
                {
                    return;
                }

                if (mskShowKeys)
                {
                    // The armed rectangle is consumed before the test, so a later release cannot
                    // reuse it.
                    Rectangle tmp = mActiveRect;
                    this.mActiveRect = Rectangle.Empty;

                    if (tmp.Contains(e.Location))
                    {
                        String closeText = mskOpenMapping ? "X" : "+";
                        skKeyItem item = this.GetCurrentItem(closeText);

                        if (item != null)
                        {
                            if (CheckInCloseRect(item.ActualRect, e.Location))
                            {
                                
                                // SkillKey and Normal controls delete the close item from the
                                // list. Other types reset its mKey to mKeyOri and keep the item.
                                if (skKeyType == skKeyType.GameSkillKey ||  skKeyType == skKeyType.Normal)
                                {
                                    mskListKeyItem.Remove(item);
                                }
                                else
                                {
                                    item.mKey = item.mKeyOri;
                                }
                                this.Refresh();
                                return;
                            }
                        }
                    }
                }
                // Any armed release that did not fire the close action reaches the base handler
                // with a click count of 1.
                base.OnMouseUp(new MouseEventArgs(e.Button, 1, e.X, e.Y, e.Delta));
            }
            // The drag and resize flags end on every path except the two early returns above,
            // which leave them as they were.
            this.mskIsResizing = false;
            this.mskIsMoving = false;
        }
        #endregion

        #region 绘制
        /// <summary>
        /// A box showing the conflict marker "×", or any box in assembly mode, gets border width 0
        /// and rectLeftBorderColor. Every other box gets a 4-pixel border in rectLeftShadowColor.
        /// </summary>
        private Color GetBorderColor(skKeyItem item, System.String key, ref int borderWidth)
        {
            if (key == "×" || skIsUseAssembly == true)
            {
                borderWidth = 0;
                return item.rectLeftBorderColor;
            }
            else
            {
                borderWidth = 4;
                return item.rectLeftShadowColor;
            }
        }

        /// <summary>
        /// Draws one box: first its body through DrawKeyRect, then, if showAlwaysBtn is set, a
        /// small box on each of its four edges. A null item draws nothing.
        /// </summary>
        private void DrawKeyItem(Graphics graphics, skKeyItem item)
        {
            if (item == null)
            {
                return;
            }
            string mKeyValue = item.Key;
            Color mControlValue = item.Color;
            Color mShadowValue = GetShadowColor(item.shadowMode, mControlValue);

            // Assembly mode colours the box by controlMode and applies ColorAlpha to both colours
            // when skIsOpen is false. Normal mode keeps item.Color and applies ColorAlpha only
            // when the control is disabled.
            if (skIsUseAssembly == true)
            {
                mControlValue = GetControlModeColor(item.controlMode);

                if (skIsOpen == false)
                {
                    mControlValue = Color.FromArgb(mControlValue.R, mControlValue.G, mControlValue.B, ColorAlpha);
                    mShadowValue = Color.FromArgb(mShadowValue.R, mShadowValue.G, mShadowValue.B, ColorAlpha);
                }
            }
            else
            {
                if (!base.Enabled)
                {
                    mControlValue = Color.FromArgb(mControlValue.R, mControlValue.G, mControlValue.B, ColorAlpha);
                    mShadowValue = Color.FromArgb(mShadowValue.R, mShadowValue.G, mShadowValue.B, ColorAlpha);
                }
            }
            Point frameOffset = new Point();
            // frameOffset is (-1,-1) and shifts each side box's frame one pixel up and left of its
            // text rectangle.
            frameOffset.Offset(-1, -1);
            Rectangle rectangle = item.ActualRect;
            rectangle.Offset(0, 0);
            int borderWidth = 0;
            
            Color colorvalue = GetBorderColor(item, mKeyValue, ref borderWidth);
            
            DrawKeyRect(
                graphics, 
                rectangle, 
                colorvalue, 
                item.backgroundColor, 
                borderWidth, 
                item.GetSpliterArray(), 
                item.GetDrawStyle()
                );
            
            if (item.showAlwaysBtn) 
            {
                // Side text is black, except on the hovered box in assembly mode, where it is
                // white.
                Color aFontColor = Color.Black;
                if (item == mskHoverKeyItem && skIsUseAssembly == true)
                {
                    aFontColor = Color.White;
                }
                // Each side box is centred on the midpoint of its edge and straddles it. Example:
                // box (100, 50, 61, 61) with mLButtonSize 20x16 puts the top box at (120, 42), the
                // bottom box at (120, 103), the left box at (90, 72) and the right box at (151,
                // 72). The frames are then drawn one pixel up and left of these positions.
                Point mTopRect = new Point(rectangle.X + rectangle.Width / 2 - item.mLButtonSize.Width / 2, rectangle.Y - item.mLButtonSize.Height / 2);
                Point mBottomRect = new Point(rectangle.X + rectangle.Width / 2 - item.mLButtonSize.Width / 2, rectangle.Y + rectangle.Height - item.mLButtonSize.Height / 2);
                Size mRectSize = new Size(item.mLButtonSize.Width, item.mLButtonSize.Height);

                Rectangle LR = new Rectangle(rectangle.X - item.mLButtonSize.Width / 2, rectangle.Y + rectangle.Height / 2 - item.mLButtonSize.Height / 2, item.mLButtonSize.Width, item.mLButtonSize.Height);
                Rectangle RR = new Rectangle(rectangle.X + rectangle.Width - item.mLButtonSize.Width / 2, rectangle.Y + rectangle.Height / 2 - item.mLButtonSize.Height / 2, item.mLButtonSize.Width, item.mLButtonSize.Height);

                // Each side value chooses what is drawn: 0 draws the frame only, 1 the frame plus
                // text, and 2 a frame in topRightBottomLeftRectColor plus text. Values 0 and 1
                // frame in topRightBottomLeftBorderColor, and any other value draws nothing on
                // that side. The bottom, left and right sides below follow the same rule.
                switch (item.mTopValue)
                {
                    case 0:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mTopRect.X + frameOffset.X, mTopRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        break;
                    case 1:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mTopRect.X + frameOffset.X, mTopRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Top, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(mTopRect.X, mTopRect.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                    case 2:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mTopRect.X + frameOffset.X, mTopRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftRectColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Top, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(mTopRect.X, mTopRect.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                }

                switch (item.mBottomValue)
                {
                    case 0:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mBottomRect.X + frameOffset.X, mBottomRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        break;
                    case 1:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mBottomRect.X + frameOffset.X, mBottomRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Bottom, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(mBottomRect.X, mBottomRect.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                    case 2:
                        base.DrawRectangle(graphics, new Rectangle(new Point(mBottomRect.X + frameOffset.X, mBottomRect.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftRectColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Bottom, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(mBottomRect.X, mBottomRect.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                }

                switch (item.mLeftValue)
                {
                    case 0:
                        base.DrawRectangle(graphics, new Rectangle(new Point(LR.X + frameOffset.X, LR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        break;
                    case 1:
                        base.DrawRectangle(graphics, new Rectangle(new Point(LR.X + frameOffset.X, LR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Left, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(LR.X, LR.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                    case 2:
                        base.DrawRectangle(graphics, new Rectangle(new Point(LR.X + frameOffset.X, LR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftRectColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Left, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(LR.X, LR.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                }

                switch (item.mRightValue)
                {
                    case 0:
                        base.DrawRectangle(graphics, new Rectangle(new Point(RR.X + frameOffset.X, RR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        break;
                    case 1:
                        base.DrawRectangle(graphics, new Rectangle(new Point(RR.X + frameOffset.X, RR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftBorderColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Right, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(RR.X, RR.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                    case 2:
                        base.DrawRectangle(graphics, new Rectangle(new Point(RR.X + frameOffset.X, RR.Y + frameOffset.Y), mRectSize), item.topRightBottomLeftRectColor, item.backgroundColor);
                        DrawKeyText(graphics, item.Right, aFontColor, new Font("微软雅黑", 8f), new Rectangle(new Point(RR.X, RR.Y), mRectSize), ContentAlignment.MiddleCenter, new Padding(0), mControlValue);
                        break;
                }
            }
        }

        /// <summary>
        /// Draws the text in rect shrunk by the padding, using the alignment from GetStringFormat.
        /// On a mouse-key control the vertical alignment is forced to the top
        /// (StringAlignment.Near).
        /// </summary>
        private void DrawKeyText(Graphics graphics, System.String text, Color foreColor, Font font, Rectangle rect, ContentAlignment alignment, Padding padding, Color backColor, Boolean highlight = false)
        {
            SolidBrush solidBrush = new SolidBrush(foreColor);
            RectangleF layoutRectangle = new RectangleF(rect.X + padding.Left, rect.Y + padding.Top, rect.Width - padding.Left - padding.Right, rect.Height - padding.Top - padding.Bottom);
            StringFormat stringFormat = this.GetStringFormat(alignment);
            if (this.mskControlType == skKeyType.GameMouseKey)
            {
                stringFormat.LineAlignment = StringAlignment.Near;
            }
            graphics.DrawString(text, font, solidBrush, layoutRectangle, stringFormat);
            solidBrush.Dispose();
            solidBrush = null;
        }

        /// <summary>
        /// Insets the box by half the line width so a thick border stays inside bounds: lineWidth 4
        /// turns (100, 50, 61, 61) into (102, 52, 57, 57). With lineWidth 1, integer division makes
        /// the offset 0 and the size shrinks by 1.
        /// </summary>
        private void DrawKeyRect(Graphics graphics, Rectangle bounds, Color borderColor, Color fillColor, int lineWidth = 1, float[] dashPattern = null, System.Drawing.Drawing2D.DashStyle dashStyle = System.Drawing.Drawing2D.DashStyle.Dash)
        {
            Rectangle rect = new Rectangle(bounds.X + lineWidth / 2, bounds.Y + lineWidth / 2, bounds.Width - lineWidth, bounds.Height - lineWidth);
            Pen pen;
           
            base.DrawRectangle(graphics, rect, borderColor, fillColor);
            pen = new Pen(borderColor, lineWidth)
            {
                DashStyle = dashStyle
            };
            if (dashPattern != null && dashPattern.Length > 0)
            {
                pen.DashPattern = dashPattern;
            }

            Point point = new Point(rect.X, rect.Y);
            Point point2 = new Point(rect.X + rect.Width, rect.Y + rect.Height);
            // The diagonals run corner to corner in the border colour, with the given dash style
            // and pattern. They are drawn when mForeLine is set or skCanDrawLine holds, which is
            // outside assembly mode.
            if (this.mForeLine || this.skCanDrawLine == true)
            {
                graphics.DrawLine(pen, point, point2);
                graphics.DrawLine(pen, point.X + rect.Width, rect.Y, rect.X, rect.Y + rect.Height);
            }

            pen.Dispose();
            pen = null;
        }

        /// <summary>
        /// Draws a path with a pen that skBasePen.MakeShadowPen first gives a black shadow, then
        /// the requested dash style. A null or empty dash pattern keeps the style's own dashes.
        /// </summary>
        private void DrawPathWithShadow(Graphics graphics, GraphicsPath path, Color color, int lineWidth = 1, float[] dashPattern = null, System.Drawing.Drawing2D.DashStyle dashStyle = System.Drawing.Drawing2D.DashStyle.Dash)
        {
            Pen pen = new Pen(color, lineWidth);
            skBasePen.MakeShadowPen(pen, Color.Black, 1);
            pen.DashStyle = dashStyle;

            if (dashPattern != null && dashPattern.Length > 0)
            {
                pen.DashPattern = dashPattern;
            }

            graphics.DrawPath(pen, path);
            pen.Dispose();
            pen = null;
        }

        private void DrawResizeHandles(Graphics graphics, skKeyItem item)
        {
            // The handle pen width is mMargin - 3 but never below 4: mMargin 10 gives 7, and
            // mMargin 5 gives 4.
            int num = Math.Max(mMargin - 3, 4);
            Size size = new Size(item.ResizeSize, item.ResizeSize);
            Size size2 = new Size(item.ActualRect.Width - size.Width, item.ActualRect.Height - size.Height);
            Rectangle rectangle = new Rectangle();
            Rectangle rectangle2 = new Rectangle(new Point(item.ActualRect.X, item.ActualRect.Y), size);
            Rectangle rectangle3 = new Rectangle(new Point(item.ActualRect.X, item.ActualRect.Y + size2.Height), size);
            Rectangle rectangle4 = new Rectangle(new Point(item.ActualRect.X + size2.Width, item.ActualRect.Y), size);
            Rectangle rect = new Rectangle(new Point(item.ActualRect.X + size2.Width, item.ActualRect.Y + size2.Height), size);
            Color resizeColor = item.ResizeColor;
            // The four corner squares of ResizeSize are pulled toward the box centre by offset_x =
            // ResizeSize / 2 - num / 2. For ResizeSize 12 and num 7 that is 6 - 3 = 3 pixels.
            int offset_x = item.ResizeSize / 2 - num / 2;
            rectangle2.Offset(offset_x, offset_x);
            rectangle3.Offset(offset_x, -offset_x);
            rectangle4.Offset(-offset_x, offset_x);
            rect.Offset(-offset_x, -offset_x);
            // The fifth rectangle takes the top-left handle's X and width and the bottom-left
            // handle's Y and height, so it lands on the bottom-left handle.
            rectangle.Width = rectangle2.Width;
            rectangle.Height = rectangle3.Height;
            rectangle.X = rectangle2.X;
            rectangle.Y = rectangle3.Y;
            GraphicsPath graphic_path = new GraphicsPath();
            // A handle is filled while its box is being resized or when the handle equals the
            // armed rectangle; otherwise it is outlined. The fifth handle is outlined as a
            // rectangle rather than an ellipse.
            if (this.mskResizeKeyItem == item || this.mActiveRect == rectangle2) {
                this.FillHandle(graphics, rectangle2, resizeColor);
                graphic_path.AddLine(item.ActualRect.X + item.ResizeSize / 2, item.ActualRect.Y + item.ResizeSize / 2, item.ActualRect.Right - item.ResizeSize / 2, item.ActualRect.Bottom - item.ResizeSize / 2);
            } else {
                graphics.DrawEllipse(new Pen(resizeColor, num), rectangle2);
            }
            if (this.mskResizeKeyItem == item || this.mActiveRect == rectangle3) {
                this.FillHandle(graphics, rectangle3, resizeColor);
                graphic_path.AddLine(item.ActualRect.X + item.ResizeSize / 2, item.ActualRect.Bottom - item.ResizeSize / 2, item.ActualRect.Right - item.ResizeSize / 2, item.ActualRect.Y + item.ResizeSize / 2);
            } else {
                graphics.DrawEllipse(new Pen(resizeColor, num), rectangle3);
            }
            if (this.mskResizeKeyItem == item || this.mActiveRect == rectangle4) {
                this.FillHandle(graphics, rectangle4, resizeColor);
            } else {
                graphics.DrawEllipse(new Pen(resizeColor, num), rectangle4);
            }
            if (this.mskResizeKeyItem == item || this.mActiveRect == rect) {
                this.FillHandle(graphics, rect, resizeColor);
            } else {
                graphics.DrawEllipse(new Pen(resizeColor, num), rect);
            }
            if (this.mskResizeKeyItem == item || this.mActiveRect == rectangle) {
                if (skControlGlobal.GetListControlByType(skKeyType.GameSkillKey).Count >= 0) 
                {
                    this.FillHandle(graphics, rectangle, resizeColor);
                }
                    
            } else {
                graphics.DrawRectangle(new Pen(resizeColor, num), rectangle);
            }
            // While resizing outside assembly mode, a dashed cross is added through
            // DrawCrossHorizonalLineHand.
            if (this.mskResizeKeyItem == item && skIsUseAssembly == false) {
                Pen pen = new Pen(resizeColor);
                pen.DashStyle = DashStyle.Dash;
                DrawCrossHorizonalLineHand(item, graphics, pen);
            }
            // Outside assembly mode, dark L-shaped ticks are drawn near the handles. A dashed
            // outline runs one pixel inside the box's right and bottom edges, using FromLTRB with
            // Right - 1 and Bottom - 1.
            if (skIsUseAssembly == false) {
                using (Pen pen2 = new Pen(Color.FromArgb(25, 25, 25))) {
                    graphics.DrawLines(pen2, new Point[]
                            {
                            new Point(rectangle2.X, rectangle.Y - num / 2),
                            new Point(rectangle2.X, rectangle3.Y),
                            new Point(rectangle2.X + num / 2, rectangle3.Y)
                            });
                    graphics.DrawLines(pen2, new Point[]
                            {
                            new Point(rectangle4.X - num / 2, rectangle3.Y),
                            new Point(rectangle4.X, rectangle3.Y),
                            new Point(rectangle4.X, rectangle3.Y + num / 2)
                            });
                    graphics.DrawLines(pen2, new Point[]
                            {
                            new Point(rectangle.Right + num / 2, rect.Y),
                            new Point(rectangle.Right, rect.Y),
                            new Point(rectangle.Right , rect.Y - num / 2)
                            });
                    graphics.DrawLines(pen2, new Point[]
                            {
                            new Point(rectangle2.X, rectangle2.Y + num / 2),
                            new Point(rectangle2.X, rectangle2.Y),
                            new Point(rectangle2.X + num / 2, rectangle2.Y)
                            });
                    pen2.DashStyle = DashStyle.Dash;
                    graphics.DrawRectangle(pen2, Rectangle.FromLTRB(item.ActualRect.X, item.ActualRect.Y, item.ActualRect.Right - 1, item.ActualRect.Bottom - 1));
                    pen2.Dispose();
                }
            }
            graphic_path.Dispose();
        }

        private void FillHandle(Graphics graphics, Rectangle rect, Color color)
        {
            graphics.FillEllipse(new SolidBrush(color), rect);
        }

        /// <summary>
        /// The close button's focus colour is chosen by testing the current cursor position against
        /// GetCloseRect(moveStartPoint). The ellipse itself is drawn in the item's mAuxRect, and a
        /// null item draws nothing.
        /// </summary>
        private void DrawCloseButton(Graphics graphics, skKeyItem item)
        {
            if (item == null)
            {
                return;
            }
            
            if (this.CheckInCloseRect(this.GetCloseRect(this.moveStartPoint), this.PointToClient(Control.MousePosition)))
            {
                this.DrawFillEllipse(this.HoverColor, skCloseFillColorFocus, graphics, item.mAuxRect, ref this.mUseLastBackColor, ref this.mMaskText, ref this.fText);
            }
            else
            {
                this.DrawFillEllipse(this.HoverColor, skCloseFillColor, graphics, item.mAuxRect, ref this.mUseLastBackColor, ref this.mMaskText, ref this.fText);
            }
        }
        #endregion

        #region Override
        /// <summary>
        /// Left empty so the overridable background step does nothing; OnPaint paints the
        /// background itself through base.DrawBackground.
        /// </summary>
        protected override void DrawBackground(Graphics g, Rectangle rectSrc)
        {
        }

        /// <summary>
        /// Paint order sets the stacking: background, then each box in list order with its handles,
        /// then the close button on top. Handles appear only in edit mode and only on boxes with
        /// showAlwaysBtn, and only on the hovered box unless the control is focused outside
        /// assembly mode.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics graphics = e.Graphics;
            Rectangle _aRect = new Rectangle(0, 0, Width, Height);
            base.DrawBackground(graphics, _aRect);
            if (mskShowKeys)
            {
                if (mskListKeyItem != null)
                {
                    foreach (skKeyItem mskControlKeyItem in mskListKeyItem)
                    {
                        this.DrawKeyItem(graphics, mskControlKeyItem);
                        if (((this.mFocused && !skIsUseAssembly) || this.mskHoverKeyItem == mskControlKeyItem) && mskControlKeyItem != null && this.mskIsEditing && mskControlKeyItem.showAlwaysBtn)
                        {
                            this.DrawResizeHandles(graphics, mskControlKeyItem);
                        }
                    }
                }

                // The close button is drawn when the control is focused outside assembly mode, and
                // always in assembly mode.
                if ((this.mFocused && !skIsUseAssembly) || skIsUseAssembly == true)
                {
                    this.DrawCloseButton(graphics, this.GetCurrentItem(mskOpenMapping ? "X" : "+"));
                }
            }
        }

        #endregion
        #region 对外函数

        /// <summary>
        /// Places the new box at (mMargin, mMargin).
        /// </summary>
        public void Add(skKeyType type)
        {
            this.Add(type, new Point(mMargin, mMargin));
        }

        /// <summary>
        /// Focuses the control, builds a box of the type's starting size at pos and appends it.
        /// With no list the box is not stored; skAutomatic is cleared and the control repaints
        /// instead. In both cases the new box becomes the hover box and the resize box. When the
        /// box was added by a click, the release of that click sets its font colour and clears the
        /// resize reference.
        /// </summary>
        public void Add(skKeyType type, Point pos)
        {
            this.Focus();

            skKeyItem item = new skKeyItem();
            item.skControlType = type;
            item.X = pos.X;
            item.Y = pos.Y;
            // Size by type: FullScreen, Aim, MouseKey, MoveKey and Normal each have their own
            // size, and any other type, SkillKey included, uses the skill size.
            item.KeyRect = new Rectangle(pos, (type == skKeyType.GameFullScreen) ? this.mGameFullScreenSize : ((type == skKeyType.GameAimKey) ? this.mGameAimKeySize : ((type == skKeyType.GameMouseKey) ? this.mGameMouseKeySize : ((type == skKeyType.GameMoveKey) ? (this.mGameMoveKeySize) : ((type == skKeyType.Normal) ? this.mControlOfCharacterKeySize : this.mGameSkillKeySize)))));
            item.UseMapping = true;
            item.MinWidth = this.mMenuMinWidth;
            item.MinHeight = this.mMenuMinHeight;
            if (this.mskListKeyItem != null)
            {
                this.mskListKeyItem.Add(item);
            }
            else
            {
                this.skAutomatic = false;
                this.Refresh();
            }
            this.mskHoverKeyItem = item;
            this.mskResizeKeyItem = item;
        }
        #endregion

        private bool IsArrowKey(Keys key)
        {
            switch (key)
            {
                case Keys.Up:
                    return true;
                case Keys.Down:
                    return true;
                case Keys.Left:
                    return true;
                case Keys.Right:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Parses an enum name such as "Up" into Keys. Text that does not parse, such as an empty
        /// string, gives Keys.None, which IsArrowKey rejects.
        /// </summary>
        private static Keys ToKeys(string value)
        {
            Keys key;
            return Enum.TryParse(value, out key) ? key : Keys.None;
        }

        #region 键盘按键
        /// <summary>
        /// Assigns a pressed key to the box named by CurrentItemText. If an earlier handler already
        /// marked the event handled, the whole body is skipped, but the control still repaints.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            bool handled = e.Handled;
            if (!handled)
            {
                base.OnKeyDown(e);

                if (this.mskListKeyItem != null)
                {
                    // A key that is already some box's mKey is ignored outright, and this return
                    // also skips the final repaint.
                    foreach (skKeyItem item1 in this.mskListKeyItem)
                    {
                        if (item1.mKey == e.KeyCode.ToString())
                        {
                            return;
                        }
                    }
                }

                // Navigation and editing keys in this list are never assigned; ControlKey is the
                // Ctrl key itself.
                if (e.KeyCode != Keys.Left && -1 == new List<Keys>
                    {
                    Keys.Left,
                    Keys.ControlKey,
                    Keys.Right,
                    Keys.Up,
                    Keys.Down,
                    Keys.Back,
                    Keys.Tab,
                    Keys.Return,
                    Keys.Escape,
                    Keys.Delete
                    }.IndexOf(e.KeyCode)
                    ) {
                    Boolean blnRefresh = false;
                    string key = e.KeyCode.ToString();
                    // A fresh empty error list replaces the old one for every key that passes the
                    // filter.
                    mListErrorKeyItem = new List<skKeyItem>();
                    bool isError = true;
                    skKeyItem item = null;
                    switch (e.KeyCode)
                    {
                        case Keys.Left:
                            item = GetCurrentItem("←");
                            if (item != null && skIsUseAssembly == false)
                            {
                                item.Key = "←";
                                if (!IsArrowKey(ToKeys(item.mKeyOri))) {
                                    item.mKeyOri = string.Empty;
                                }
                            }
                            break;
                        case Keys.Right:
                            item = GetCurrentItem("→");
                            if (item != null && skIsUseAssembly == false)
                            {
                                item.Key = "→";
                                if (!IsArrowKey(ToKeys(item.mKeyOri))) {
                                    item.mKeyOri = string.Empty;
                                }
                            }
                            break;
                        case Keys.Up:
                            item = GetCurrentItem("↑");
                            if (item != null && skIsUseAssembly == false)
                            {
                                item.Key = "↑";
                                if (!IsArrowKey(ToKeys(item.mKeyOri)))
                                {
                                    item.mKeyOri = string.Empty;
                                }
                            }
                            break;
                        case Keys.Down:
                            item = GetCurrentItem("↓");
                            if (item != null && skIsUseAssembly == false)
                            {
                                item.Key = "↓";
                                if (!IsArrowKey(ToKeys(item.mKeyOri)))
                                {
                                    item.mKeyOri = string.Empty;
                                }
                            }
                            break;
                        default:
                            {
                                // Only capture mode assigns a key. Outside assembly mode, the
                                // key's Keys name, for example "A" or "F5", becomes the box's Key,
                                // and mKeyOri is emptied unless it names an arrow key.
                                if (this.mskCurrentItemText != string.Empty)
                                {
                                    item = GetCurrentItem(this.mskCurrentItemText);
                                    if (item != null && skIsUseAssembly == false)
                                    {
                                        item.Key = key;
                                        if (!IsArrowKey(ToKeys(item.mKeyOri)))
                                        {
                                            item.mKeyOri = string.Empty;
                                        }
                                    }
                                    // When mKeyOri matches mskMaxRegX, the box is marked with "×"
                                    // and mKeyOri is emptied, in assembly mode as well.
                                    if (item != null && mskMaxRegX.IsMatch(item.mKeyOri))
                                    {
                                        item.Key = "×";
                                        item.MKeyOri = "";
                                    }
                                            
                                }
                                break;
                            }
                    }
                    // Conflict check against every other box, whose result depends on list order.
                    // A box with the same Key sets the select colour. A box with a different Key
                    // clears isError and sets white, but only if the select colour is not already
                    // set. Example with key "Q": others [A "Q", B "W"] keep isError true, so the
                    // box becomes "×"; others [B "W", A "Q"] clear isError first, so the box keeps
                    // "Q" in the select colour. A box with no other boxes stays in error.
                    if (item != null)
                    {
                        foreach (var keyItem in this.mskListKeyItem)
                        {
                            if (keyItem != item) {

                                if (keyItem.Key == key)
                                {
                                    item.Color = mBorderStrokeColorSelect;
                                }
                                else
                                {
                                    if (item.Color != mBorderStrokeColorSelect)
                                    {
                                        isError = false;
                                        item.Color = Color.White;
                                    }
                                }
                            }
                        }

                        if (isError == true)
                        {
                            // 不能冲突
                            item.Color = this.mBorderStrokeColorSelect;
                            item.Key = "×";
                        }
                        // Capture ends and the event is marked handled only once a box was found;
                        // otherwise capture mode stays on.
                        this.mskCurrentItemText = string.Empty;
                        e.Handled = true;
                    }
                }
            }
            this.Refresh();
        }
        #endregion

        /// <summary>
        /// Drops every edit reference and capture mode and repaints, leaving the control idle.
        /// </summary>
        private void ResetEditState()
        {
            this.mskIsResizing = false;
            this.mskResizeKeyItem = null;
            this.mskMoveKeyItem = null;
            this.mskHoverKeyItem = null;
            this.mskCurrentItemText = string.Empty;
            this.Refresh();
        }
    }
}
