/*
 * Shows one image at a time from a list, with previous and next buttons, clickable dot indicators
 * and group, name and detail labels. Setting CurrentIndex, directly or through the buttons, dot
 * clicks or SetListImage, stores the index, may raise SelectChanged, and then calls UpdateUI.
 * UpdateUI places the picture, rebuilds the dot hit rectangles in mListRectDot, sizes and places
 * the buttons and labels, and ends by calling the overridable UpdateLocation hook. OnPaint draws
 * the dots from mListRectDot, and the mouse handlers hit-test those same rectangles to track hover
 * and pick a dot. Because painting and hit testing both read mListRectDot, any change to the dot
 * layout needs UpdateUI to run first.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Linq;
using System.Windows.Forms;

namespace quameVik.CoreModule
{
    //引导图控件
    public class skPanelGuid : skPanel
    {
        //图像切换事件
        public event EventHandler SelectChanged;
        
        //左右点击按钮
        public skButton btnPrev;
        public skButton btnNext;

        //图像控件
        public skPictureBox picImage;

        //组文本控件
        public skLabel lblGroup;

        //图像文本控件
        public skLabel lblPictureName;

        //详细文本控件
        public skLabel lblDetail;

        //图片按钮的方向（左右，下左右）
        public int DirectionPlaceImage
        {
            // Only btnPrev is read back. UpdateUI checks it: 0 shows both buttons beside the
            // picture's bottom edge, and 1 or 2 hides them. The setter does not relay out, so a
            // new value shows on the next UpdateUI.
            get { return btnPrev.DirectionY;}
            set { btnPrev.DirectionY = btnNext.DirectionY = value;}
        }

        private int mDotPlaceImage = 0;

        //小图标切换位置（上下，左左右，右左右）
        public int DotPlaceImage
        {
            // 0 puts the dots in a row under the picture and 1 puts them in a column to its right.
            // Any other value leaves mListRectDot empty, so no dots are drawn or clickable. The
            // setter does not relay out.
            get { return mDotPlaceImage; }
            set { mDotPlaceImage = value; }
        }

        //小圆点间隔距离
        private int mDotDiff = 20;
        /// <summary>
        /// Serves as the gap between dot slots and also as hit padding: each hit rectangle reaches
        /// mDotDiff/2 beyond its dot on every side.
        /// </summary>
        public int DotDiff
        {
            get { return mDotDiff; }
            set { mDotDiff = value; UpdateUI(); }
        }

        //自定义小圆点图片
        private Image mDotImageSelect = null;//[选中状态的图片]
        /// <summary>
        /// These images and the colours below only affect painting, and their setters do not
        /// invalidate, so a change shows on the next repaint.
        /// </summary>
        public Image DotImageSelect
        {
            get { return mDotImageSelect; }
            set { mDotImageSelect = value; }
        }
        private Image mDotImageHover = null;//[鼠标停留的图片]
        public Image DotImageHover
        {
            get { return mDotImageHover; }
            set { mDotImageHover = value; }
        } 
        private Image mDotImage = null;//[一般情况的图片]
        public Image DotImage
        {
            get { return mDotImage; }
            set { mDotImage = value; }
        }

        //自定义小圆点选中颜色
        private Color mDotColorSelect = Color.Red;//[选中状态的颜色]
        public Color DotColorSelect
        {
            get { return mDotColorSelect; }
            set { mDotColorSelect = value; }
        }
        private Color mDotColorHover = Color.Blue;//[鼠标停留的颜色]
        public Color DotColorHover
        {
            get { return mDotColorHover; }
            set { mDotColorHover =   value; }
        } 
        private Color mDotColor = Color.Green;//[一般情况的颜色]
        public Color DotColor
        {
            get { return mDotColor; }
            set { mDotColor = value; }
        }
        //自定义小圆点大小
        private Size mDotSize = new Size(16, 16);
        /// <summary>
        /// The selected dot is twice this size and is shifted up and left by half a dot, so it
        /// grows around the same slot.
        /// </summary>
        public Size DotSize
        {
            get { return mDotSize; }
            set { mDotSize = value; UpdateUI(); }
        }

        //选中的小圆点索引
        private int mSelectIndex = 0;
        /// <summary>
        /// With Count 3, Next at index 2 assigns 3, which equals Count, so it wraps to 0. Prev at 0
        /// assigns -1, which wraps to 2. With a single picture, 1 wraps to 0 without raising the
        /// event and -1 is ignored. Values further out are ignored. Every assignment relays out and
        /// repaints, even when the index does not change.
        /// </summary>
        public int CurrentIndex
        {
            get
            {
                return mSelectIndex; 
            }
            set 
            {
                // Only an in-range index different from the current one is stored and raises
                // SelectChanged. Stepping past either end wraps to the other end and raises it too
                // when there is more than one picture.
                if (value >= 0 && value < Count && value != mSelectIndex)
                {
                    mSelectIndex = value;
                    if (SelectChanged != null) SelectChanged(this, new EventArgs());
                }
                else if (value == mSelectIndex || value >= 0 && value < Count && value != mSelectIndex);
                else if (value >= 0 && value == Count) { mSelectIndex = 0; if (Count > 1 && SelectChanged != null) SelectChanged(this, new EventArgs()); }
                else if (value < 0 && Count - 1 > 0) { mSelectIndex = Count - 1; if (SelectChanged != null) SelectChanged(this, new EventArgs()); }
                // Redraws the picture and the dots for the index, then re-runs hit testing at a
                // fixed point (0,0) so the hover index matches the new dot rectangles.
                UpdateUI();
                OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, 0, 0, 0));
                // Invalidate, Update and Refresh all force a repaint, so the new selection's dots
                // are drawn before the setter returns.
                Invalidate();
                Update();
                Refresh();
            }
        }

        //保存当前索引位置
        protected int mHoverIndex = -1;
        /// <summary>
        /// Holds the dot under the pointer when the left button went down, and is applied on
        /// release. -1 means no pending dot click.
        /// </summary>
        protected int mMouseDownIndex = -1;
        /// <summary>
        /// Holds one hit rectangle per image, in index order, rebuilt by UpdateUI. An image that
        /// has no rectangle is neither drawn nor clickable.
        /// </summary>
        protected List<Rectangle> mListRectDot;

        private List<Image> m_listImage;

        //图像
        public int Count { get { return m_listImage.Count; } }

        /// <summary>
        /// Returns the stored list itself. Adding or removing images through it is not laid out
        /// until UpdateUI runs again, for example on resize or the next CurrentIndex assignment.
        /// </summary>
        public List<Image> GetListImage()
        {
            return m_listImage;
        }
        /// <summary>
        /// The CurrentIndex assignment relays out for the new list. If the index was already 0,
        /// SelectChanged is not raised. From index 2, moving to 0 raises it.
        /// </summary>
        public void SetListImage(List<Image> list)
        {
            m_listImage = list;
            CurrentIndex = 0;
        }

        //组文本
        public string GroupName
        {
            get 
            {
                return lblGroup.Text;
            }
            set
            {
                // Empty text hides the label. Only the UpdateLocation hook runs here; the label's
                // bounds are set by UpdateUI.
                lblGroup.Text = value;
                lblGroup.Visible = lblGroup.Text != "";
                UpdateLocation();
            }
        }

        public Font GroupFont
        {
            get
            {
                return lblGroup.Font;
            }
            set
            {
                lblGroup.Font = value;
                UpdateLocation();
            }
        }

        /// <summary>
        /// Used by UpdateUI as the group label's height, and only when GroupName is non-empty.
        /// </summary>
        private int mGroupHeight = 30;
        public int GroupHeight
        {
            get { return mGroupHeight; }
            set { mGroupHeight = value; UpdateLocation(); }
        }
        private ContentAlignment mGroupTextAlign = ContentAlignment.TopCenter;
        public ContentAlignment GroupTextAlign
        {
            get { return mGroupTextAlign; }
            // Stored here and also pushed to the label, so the label shows the new alignment at
            // once.
            set { mGroupTextAlign = value; lblGroup.TextAlign = mGroupTextAlign; UpdateLocation(); }
        }

        public Color GroupTextColor
        {
            get { return lblGroup.ForeColor; }
            set { lblGroup.ForeColor = value; }
        }


        //图片名字
        public string PictureName
        {
            get
            {
                return lblPictureName.Text;
            }
            set
            {
                // An empty name also makes UpdateUI give this label zero height, so the detail
                // label moves up to just under the picture.
                lblPictureName.Text = value;
                lblPictureName.Visible = lblPictureName.Text != "";
                UpdateLocation();
            }
        }

        public Font PictureNameFont
        {
            get
            {
                return lblPictureName.Font;
            }
            set
            {
                lblPictureName.Font = value;
                UpdateLocation();
            }
        }

        /// <summary>
        /// Used by UpdateUI only while PictureName is non-empty; otherwise the name label gets
        /// height 0.
        /// </summary>
        private int mPictureNameHeight = 30;
        public int PictureNameHeight
        {
            get { return mPictureNameHeight; }
            set { mPictureNameHeight = value; UpdateLocation(); }
        }
        private ContentAlignment mPictureNameTextAlign = ContentAlignment.MiddleCenter;
        public ContentAlignment PictureNameTextAlign
        {
            get { return mPictureNameTextAlign; }
            set { mPictureNameTextAlign = value; lblPictureName.TextAlign = mPictureNameTextAlign; UpdateLocation(); }
        }

        public Color PictureNameColor
        {
            get { return lblPictureName.ForeColor; }
            set { lblPictureName.ForeColor = value; }
        }


        //图片详细
        public string PictureDetail
        {
            get
            {
                return lblDetail.Text;
            }
            set
            {
                lblDetail.Text = value;
                // Empty text hides the label, and UpdateUI then gives it zero height.
                lblDetail.Visible = lblDetail.Text != "";
                UpdateLocation();
            }
        }

        public Font DetailFont
        {
            get
            {
                return lblDetail.Font;
            }
            set
            {
                lblDetail.Font = value;
                UpdateLocation();
            }
        }

        /// <summary>
        /// Used by UpdateUI only while PictureDetail is non-empty.
        /// </summary>
        private int mDetailHeight = 30;
        public int DetailHeight
        {
            get { return mDetailHeight; }
            set { mDetailHeight = value; UpdateLocation(); }
        }
        private ContentAlignment mDetailTextAlign = ContentAlignment.BottomCenter;
        public ContentAlignment DetailTextAlign
        {
            get { return mDetailTextAlign; }
            set { mDetailTextAlign = value; lblDetail.TextAlign = mDetailTextAlign; UpdateLocation(); }
        }

        public Color DetailTextColor
        {
            get { return lblDetail.ForeColor; }
            set { lblDetail.ForeColor = value; }
        }

        //图片大小
        private Size mPictureSize = new Size(100, 100);
        /// <summary>
        /// Applied to picImage by UpdateUI, and only while the selected index is within the list.
        /// This setter itself only runs the UpdateLocation hook.
        /// </summary>
        public Size PictureSize
        {
            get { return mPictureSize; }
            set { mPictureSize = value; UpdateLocation(); }
        }

        //图片左上角起始位置
        private Point mPictureLocation = new Point(0, 0);
        /// <summary>
        /// Its Y is the top of the picture and also the base from which the row of dots and the
        /// labels are placed below it.
        /// </summary>
        public Point PictureLocation
        {
            get { return mPictureLocation; }
            set { mPictureLocation = value; UpdateLocation(); }
        }
        /// <summary>
        /// Offset added to the previous button's default place at the left edge.
        /// </summary>
        private Point mBtnPreLocation = new Point(0, 0);
        public Point BtnPreLocation
        {
            get { return mBtnPreLocation; }
            set { mBtnPreLocation = value; UpdateLocation(); }
        }

        /// <summary>
        /// Its X is subtracted from the next button's default place at the right edge, so a
        /// positive X moves the button inward.
        /// </summary>
        private Point mBtnNextLocation = new Point(0, 0);
        public Point BtnNextLocation
        {
            get { return mBtnNextLocation; }
            set { mBtnNextLocation = value; UpdateLocation(); }
        }

        //创建按钮对象
        skButton createButton(string text)
        {
            // The 20x20 size is a placeholder. UpdateUI resizes the button to its first non-null
            // image.
            skButton btn = new skButton();
            btn.BorderWidth = 0; btn.BorderColor = DefaultStyle.C10; btn.BackColor = Color.Transparent;
            btn.Size = new Size(20, 20); btn.TabIndex = 1;
            return btn;
        }

        /// <summary>
        /// The labels and the picture box copy the panel's BackColor as it is at construction. The
        /// dot list starts empty and is filled by the first UpdateUI.
        /// </summary>
        public skPanelGuid()
        {
            m_listImage = new List<Image>();

            lblGroup = new skLabel();
            lblGroup.Font = DefaultStyle.F1;
            lblGroup.ForeColor = DefaultStyle.C1;
            lblGroup.TextAlign = mGroupTextAlign;
            lblGroup.BackColor = BackColor;
            lblGroup.BorderWidth = 0;
            lblGroup.BorderColor = DefaultStyle.C10;
            Controls.Add(lblGroup);

            picImage = new skPictureBox();
            picImage.BackColor = BackColor;
            picImage.BorderWidth = 0;
            picImage.BorderColor = DefaultStyle.C10;
            Controls.Add(picImage);

            lblPictureName = new skLabel();
            lblPictureName.Font = DefaultStyle.F1;
            lblPictureName.ForeColor = DefaultStyle.C1;
            lblPictureName.TextAlign = mPictureNameTextAlign;
            lblPictureName.BackColor = BackColor;
            lblPictureName.BorderWidth = 0;
            lblPictureName.BorderColor = DefaultStyle.C10;
            Controls.Add(lblPictureName);

            lblDetail = new skLabel();
            lblDetail.Font = DefaultStyle.F1;
            lblDetail.ForeColor = DefaultStyle.C1;
            lblDetail.TextAlign = mDetailTextAlign;
            lblDetail.BackColor = BackColor;
            lblDetail.BorderWidth = 0;
            lblDetail.BorderColor = DefaultStyle.C10;
            Controls.Add(lblDetail);

            btnPrev = createButton("<");
            // The arrow images are looked up by resource name. UpdateUI takes the button sizes
            // from them.
            btnPrev.ButtonImage = ResourceLoad.skResource.getImageByName("left");
            btnPrev.Click += btnNavigate_Click;
            Controls.Add(btnPrev);

            btnNext = createButton(">");
            btnNext.ButtonImage = ResourceLoad.skResource.getImageByName("right");
            btnNext.Click += btnNavigate_Click;
            Controls.Add(btnNext);

            mListRectDot = new List<Rectangle>();
        }

        //上一张、下一张按钮按下时回调
        void btnNavigate_Click(object sender, EventArgs e)
        {
            // Both buttons share this handler. Moving one step past either end is wrapped by the
            // CurrentIndex setter.
            if (sender == btnPrev) CurrentIndex--;
            else if (sender == btnNext) CurrentIndex++;
        }

        //更新UI界面
        public virtual void UpdateUI()
        {
            //绘制当前选择图片
            if (mSelectIndex >= 0 && mSelectIndex < Count)
            {
                // X centres the picture box's current width inside PictureSize. For example,
                // PictureLocation.X 10, PictureSize.Width 100 and a box width of 60 give X = 10 +
                // 20 = 30. The size is assigned afterwards.
                picImage.Location = new Point(mPictureLocation.X + (mPictureSize.Width - picImage.Width) / 2, mPictureLocation.Y);
                picImage.Size = mPictureSize;
                picImage.Image = m_listImage[mSelectIndex];
            }

            //绘制点
            mListRectDot.Clear();
            // With no images, the dot list stays empty, GetDotIndexAt returns -1 and OnPaint draws
            // nothing.
            if (Count > 0)
            {
                Rectangle rDot;
                if (mDotPlaceImage == 0)
                {
                    // The row is centred on the panel's width. For example, Width 200, Count 3,
                    // DotSize 16 and DotDiff 20 give x = 100 - 108/2 = 46, so the slots start at
                    // 46, 82 and 118.
                    int x = Width / 2 - (Count * (DotSize.Width + mDotDiff)) / 2;
                    // The row's top sits just under the picture's bottom edge plus its bottom
                    // padding.
                    int y = mPictureLocation.Y + picImage.Height + picImage.Padding.Bottom + 0;
                    for (int i = 0; i < Count; i++)
                    {
                        // At x 46 and y 120, the selected rectangle is (38, 112, 32, 32), centred
                        // on the slot's centre (54, 128).
                        if (i == mSelectIndex) rDot = new Rectangle(x - DotSize.Width / 2, y - DotSize.Height / 2, DotSize.Width * 2, DotSize.Height * 2);
                        else rDot = new Rectangle(x, y, DotSize.Width, DotSize.Height);
                        // The hit rectangle grows by DotDiff/2 on every side. A normal dot at x 46
                        // gets (36, y-10, 36, 36), which touches the next slot's rectangle. The
                        // enlarged selected one overlaps its neighbours.
                        mListRectDot.Add(new Rectangle(rDot.Left - mDotDiff / 2, rDot.Top - mDotDiff / 2, rDot.Width + mDotDiff, rDot.Height + mDotDiff));
                        x += DotSize.Width + mDotDiff;
                    }
                }
                else if (mDotPlaceImage == 1)
                {
                    // The column starts one dot width to the right of the picture's right edge
                    // plus its right padding.
                    int x = picImage.Left + picImage.Width + picImage.Padding.Right + 0 + DotSize.Width;
                    // The column is centred on the panel's height. For example, Height 300, Count
                    // 4 and a 36-pixel step give y = 150 - 72 = 78.
                    int y = Height / 2 - (Count * (DotSize.Height + mDotDiff)) / 2;
                    for (int i = 0; i < Count; i++)
                    {
                        if (i == mSelectIndex) rDot = new Rectangle(x - DotSize.Width / 2, y - DotSize.Height / 2, DotSize.Width * 2, DotSize.Height * 2);
                        else rDot = new Rectangle(x, y, DotSize.Width, DotSize.Height);
                        mListRectDot.Add(new Rectangle(rDot.Left - mDotDiff / 2, rDot.Top - mDotDiff / 2, rDot.Width + mDotDiff, rDot.Height + mDotDiff));
                        y += DotSize.Height + mDotDiff;
                    }
                }
            }

            //绘制左右按钮
            Size size = new Size(20, 20);
            btnPrev.Visible = false; btnNext.Visible = false;
            if (btnPrev.ButtonImage != null) size = btnPrev.ButtonImage.Size;
            else if (btnPrev.ButtonImageSource != null) size = btnPrev.ButtonImageSource.Size;
            else if (btnPrev.ButtonImageInactive != null) size = btnPrev.ButtonImageInactive.Size;
            else if (btnPrev.ButtonImageHover != null) size = btnPrev.ButtonImageHover.Size;
            else if (btnPrev.ButtonImageActive != null) size = btnPrev.ButtonImageActive.Size;
            btnPrev.Size = size;
            size = new Size(20, 20);
            if (btnNext.ButtonImage != null) size = btnNext.ButtonImage.Size;
            else if (btnNext.ButtonImageSource != null) size = btnNext.ButtonImageSource.Size;
            else if (btnNext.ButtonImageInactive != null) size = btnNext.ButtonImageInactive.Size;
            else if (btnNext.ButtonImageHover != null) size = btnNext.ButtonImageHover.Size;
            else if (btnNext.ButtonImageActive != null) size = btnNext.ButtonImageActive.Size;
            btnNext.Size = size;
            Point p;
            if (btnPrev.DirectionY == 0)
            {
                btnPrev.Visible = true; btnNext.Visible = true;
                // The previous button's vertical centre lies on the picture's bottom edge. For
                // example, with picture bottom 120 and button height 20, y is 110 before the
                // offset.
                p = new Point(0, picImage.Bottom - btnPrev.Height / 2);
                btnPrev.Location = new Point(p.X + mBtnPreLocation.X, p.Y + mBtnPreLocation.Y);
                p = new Point(Width - btnNext.Width, picImage.Bottom - btnNext.Height / 2);
                // The next button sits flush with the right edge, and the offset's X is subtracted
                // so that it moves inward.
                btnNext.Location = new Point(p.X - mBtnNextLocation.X, p.Y + mBtnNextLocation.Y);
            }
            else if (btnPrev.DirectionY == 1)
            {
                // Values 1 and 2 only hide the buttons. They have no layout of their own.
                btnPrev.Visible = false; btnNext.Visible = false;
            }
            else if (btnPrev.DirectionY == 2)
            {
                btnPrev.Visible = false; btnNext.Visible = false;
            }

            //绘制文本
            if (PictureName != "")
            {
                if (PictureDetail != "")
                {
                    lblPictureName.Location = new Point(0, mPictureLocation.Y + picImage.Height + picImage.Padding.Vertical);
                    lblPictureName.Size = new Size(Width - lblPictureName.Margin.Horizontal, mPictureNameHeight);
                    lblDetail.Location = new Point(0, lblPictureName.Location.Y + lblPictureName.Height + lblPictureName.Margin.Vertical);
                    lblDetail.Size = new Size(Width - lblDetail.Margin.Horizontal, mDetailHeight);
                }
                else
                {
                    lblPictureName.Location = new Point(0, mPictureLocation.Y + picImage.Height + picImage.Padding.Vertical);
                    lblPictureName.Size = new Size(Width - lblPictureName.Margin.Horizontal, mPictureNameHeight);
                    lblDetail.Location = new Point(0, lblPictureName.Location.Y + lblPictureName.Height + lblPictureName.Margin.Vertical);
                    lblDetail.Size = new Size(Width - lblDetail.Margin.Horizontal, 0);
                }
            }
            else
            {
                if (PictureDetail != "")
                {
                    lblPictureName.Location = new Point(0, mPictureLocation.Y + picImage.Height + picImage.Padding.Vertical);
                    lblPictureName.Size = new Size(Width - lblPictureName.Margin.Horizontal, 0);
                    lblDetail.Location = new Point(0, lblPictureName.Location.Y + lblPictureName.Height + lblPictureName.Margin.Vertical);
                    lblDetail.Size = new Size(Width - lblDetail.Margin.Horizontal, mDetailHeight);
                }
                else
                {
                    lblPictureName.Location = new Point(0, mPictureLocation.Y + picImage.Height + picImage.Padding.Vertical);
                    lblPictureName.Size = new Size(Width - lblPictureName.Margin.Horizontal, 0);
                    lblDetail.Location = new Point(0, lblPictureName.Location.Y + lblPictureName.Height + lblPictureName.Margin.Vertical);
                    lblDetail.Size = new Size(Width - lblDetail.Margin.Horizontal, 0);
                }
            }
            // The group label shares the previous button's top and is inset 4 pixels from each
            // side. With an empty name it keeps its old bounds and is hidden by the GroupName
            // setter. After this, UpdateLocation runs last, so an override sees the final
            // positions.
            if (GroupName != "")
            {
                lblGroup.Location = new Point(4, btnPrev.Top);
                lblGroup.Size = new Size(Width - 8, mGroupHeight);
            }

            //调整位置
            UpdateLocation();
        }

        /// <summary>
        /// A layout hook that does nothing here. Many property setters call it, and UpdateUI calls
        /// it once placement is done.
        /// </summary>
        public virtual void UpdateLocation()
        {
        }

        /// <summary>
        /// Returns the first dot whose hit rectangle contains the point, or -1. Where the enlarged
        /// selected rectangle overlaps a neighbour's, the lower index wins.
        /// </summary>
        int GetDotIndexAt(Point pt)
        {
            if (mListRectDot.Count == 0) return -1;
            // Bounded by both counts, so a list changed through GetListImage without a relayout
            // cannot index past either list.
            for (int i = 0; i < Count && i < mListRectDot.Count; i++)
            {
                if (mListRectDot[i].Contains(pt)) return i;
            }
            return -1;
        }

        /// <summary>
        /// Dot positions depend on Width and Height, so every resize rebuilds the layout.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            UpdateUI();
        }

        /// <summary>
        /// The panel repaints only when the hovered dot changes, not on every mouse move.
        /// </summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            int iHovering = mHoverIndex;
            Point p = new Point(e.X, e.Y);
            mHoverIndex = GetDotIndexAt(p);
            if (iHovering != mHoverIndex) Invalidate();
        }
        protected override void OnMouseLeave(EventArgs e)
        {
            // (-1,-1) lies outside every dot rectangle unless one reaches into negative
            // coordinates, so this clears the hover.
            OnMouseMove(new MouseEventArgs(MouseButtons.None, 0, -1, -1, 0));
            Invalidate();
        }
        protected override void OnMouseDown(MouseEventArgs e)
        {
            // Records the dot at the moment of the press. -1 means the press was not on a dot.
            if (e.Button == MouseButtons.Left) mMouseDownIndex = mHoverIndex;
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            // Release selects the dot recorded at the press, even if the pointer has moved off it,
            // and then clears the pending value.
            if (e.Button == MouseButtons.Left && mMouseDownIndex != -1)
            {
                CurrentIndex = mMouseDownIndex;
                mMouseDownIndex = -1;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            //绘制点
            if(Count>0)
            {
                Brush brush;
                for (int i = 0; i < Count && i < mListRectDot.Count; i++)
                {
                    if(i==mSelectIndex)
                    {
                        if (mDotImageSelect != null)
                        {
                            // Left + DotDiff/2 recovers the corner of the enlarged selected dot,
                            // so the selection image is drawn at double size.
                            Size DotDouble = new Size(DotSize.Width * 2, DotSize.Height * 2);
                            g.DrawImage(mDotImageSelect, mListRectDot[i].Left + mDotDiff / 2, mListRectDot[i].Top + mDotDiff / 2, DotDouble.Width, DotDouble.Height);
                        }
                        else if (mDotImage != null) g.DrawImage(mDotImage, mListRectDot[i].Left + mDotDiff / 2, mListRectDot[i].Top + mDotDiff / 2, DotSize.Width, DotSize.Height);
                        else
                        {
                            // Used when neither a selection image nor a plain dot image is set. A
                            // new brush is created for each dot on every paint.
                            brush = new SolidBrush(mDotColorSelect);
                            g.FillEllipse(brush, new Rectangle(mListRectDot[i].Left + mDotDiff / 2, mListRectDot[i].Top + mDotDiff / 2, DotSize.Width * 2, DotSize.Height * 2));
                        }
                    }
                    else
                    {
                        // A normal dot is drawn at the hit rectangle's inner corner plus half a
                        // dot size, at single size. The hover image is used only for a
                        // non-selected dot under the pointer.
                        if (mDotImageHover!=null&&(i==mHoverIndex)) g.DrawImage(mDotImageHover, mListRectDot[i].Left + mDotDiff / 2 + DotSize.Width / 2, mListRectDot[i].Top + mDotDiff / 2 + DotSize.Height / 2, DotSize.Width, DotSize.Height);
                        else if (mDotImage != null) g.DrawImage(mDotImage, mListRectDot[i].Left + mDotDiff / 2 + DotSize.Width / 2, mListRectDot[i].Top + mDotDiff / 2 + DotSize.Height / 2, DotSize.Width, DotSize.Height);
                        else
                        {
                            // The hover colour applies only when no dot images are set. The
                            // selected dot never uses it.
                            if (i == mHoverIndex) brush = new SolidBrush(mDotColorHover);
                            else brush = new SolidBrush(mDotColor);
                            g.FillEllipse(brush, new Rectangle(mListRectDot[i].Left + mDotDiff / 2 + DotSize.Width / 2, mListRectDot[i].Top + mDotDiff / 2 + DotSize.Height / 2, DotSize.Width, DotSize.Height));
                        }
                    }
                }
            }
        }
    }
}
