/*
 * Lays out child entries in a single line along skFlowDirection and paints decorations around
 * them: a group label, a grid, a split image between entries, and a no-data icon and text.
 * Positions live in skControlsInfoList, where AutoLayout sets each entry's
 * Point_top_left_add_mMarginItem from its neighbour's margin point. The chain starts at (0, 0)
 * with the first entry, or with the last entry for BottomUp and RightToLeft. Resizing and adding a
 * child trigger AutoLayout unless IsSuspendLayout is set, and clearing that flag updates
 * AutoScrollMinSize along the flow axis from GetActualHeight or GetActualWidth. Per-control
 * FlowBreak values are kept in skControlsTable, where false is stored as null.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Reflection;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace quameVik.CoreModule
{
    public partial class skFlowLayoutPanel : skPanel, IExtenderProvider
    {
        private FlowLayoutSettings mFlowLayoutSettings;
        private static Assembly mLayoutAssembly;
        private object mLayoutState;
        /// <summary>
        /// Label text that OnPaint draws only when skShowGroup is set and the text is non-empty.
        /// </summary>
        protected string mGroupName = string.Empty;
        protected Font mGroupNameFont = new Font("微软雅黑", 10f);
        protected Color mGroupNameColor;
        /// <summary>
        /// Added to the label position in most placements; in mode 1, RightToLeft ignores it and
        /// LeftToRight uses only its X.
        /// </summary>
        protected Point mGroupNameOffset = new Point(0, 0);
        /// <summary>
        /// Gap between entries, used by the label and split-image placement; its setter reruns
        /// AutoLayout.
        /// </summary>
        protected int mMarginItem = 15;
        /// <summary>
        /// Label placement mode read by OnPaint: 0 places the label beside an end entry, 1 in the
        /// margin gap, and any other value draws no label. The setter calls AutoLayout with
        /// refreshUI false, which does not repaint by itself.
        /// </summary>
        protected int mGroupNamePlaceItem = 10;
        protected bool mShowGroup = false;
        /// <summary>
        /// When set, OnPaint outlines every entry.
        /// </summary>
        protected bool mShowGrid = false;
        protected bool mShowNoData = false;
        protected int mVisibleItemCount = 0;
        protected Image mNoDataIcon = null;
        protected string mNoDataText = string.Empty;
        protected Font mNoDataTextFont = new Font("微软雅黑", 60f);
        protected Color mNoDataTextColor;
        protected bool mCustomNoDataTextPosition;
        protected int mNoDataTextPosition;
        /// <summary>
        /// Distance below the vertical centre at which the no-data text is drawn when an icon is
        /// shown.
        /// </summary>
        protected int mNoDataIconPlaceText = 40;
        protected Color mGridColor;
        protected FlowDirection mFlowDirection;
        /// <summary>
        /// When set, split images are drawn between entries and the no-data icon moves to the
        /// horizontal centre.
        /// </summary>
        protected Image mSplitImage = null;
        protected bool mAutoSizing = true;
        /// <summary>
        /// Chooses what clearing IsSuspendLayout does: false runs PerformLayout, and true sets
        /// AutoScrollMinSize directly.
        /// </summary>
        protected bool mAutoSizeSubview = false;
        protected bool mAutoSizeByScrollView;
        private int mLastLayoutWidth;
        private int mLastLayoutHeight;
        
        public skFlowLayoutPanel()
        {
            this.skInetializeComponent();
        }

        /// <summary>
        /// Hook run on every resize before the layout pass; this version only writes a trace line
        /// to the console.
        /// </summary>
        protected virtual void CreateLayout()
        {
            Console.WriteLine(" -- skFlowLayoutPanel.CreateLayout() --");
        }

        /// <summary>
        /// Extender getter: a missing table or a null entry reads as false; otherwise the stored
        /// bool is returned.
        /// </summary>
        [DisplayName("FlowBreak"), DefaultValue(false)]
        public bool GetFlowBreak(Control control)
        {
            object obj;
            if (this.skControlsTable == null || this.skControlsTable[control] == null)
            {
                obj = false;
            }
            else
            {
                obj = this.skControlsTable[control];
            }
            return (bool)obj;
        }

        [DisplayName("FlowBreak")]
        public void SetFlowBreak(Control control, bool value)
        {
            // Nothing happens when the value is unchanged, so no layout pass is triggered.
            bool flowBreak = GetFlowBreak(control);
            if (value != flowBreak)
            {
                if (value)
                {
                    if (this.skControlsTable == null)
                    {
                        this.skControlsTable = new System.Collections.Hashtable();
                    }

                    this.skControlsTable[control] = value;
                }
                else
                {
                    // Reaching this line means the stored value was true, so skControlsTable
                    // already exists. False is stored as null to match the getter's default.
                    this.skControlsTable[control] = null;
                }

                // Every change is followed by a layout pass with "FlowBreak" as the affected
                // property.
                PerformLayout(this, "FlowBreak");
            }
        }

        public override System.Windows.Forms.Layout.LayoutEngine LayoutEngine
        {
            get
            {
                return base.LayoutEngine;
            }
        }

        /// <summary>
        /// Maps WrapContents onto skAutomatic in both directions.
        /// </summary>
        public bool WrapContents
        {
            get
            {
                return this.skAutomatic;
            }
            set
            {
                this.skAutomatic = value;
            }
        }

        /// <summary>
        /// Extends only controls that are already direct children of this panel.
        /// </summary>
        bool IExtenderProvider.CanExtend(object obj)
        {
            Control control = obj as Control;
            if (control != null)
            {
                return base.Controls.Contains(control);
            }
            return false;
        }

        public FlowDirection skFlowDirection
        {
            get
            {
                return mFlowDirection;
            }

            // Changing the direction repaints but does not rerun AutoLayout, so positions keep the
            // old direction's chain until the next layout trigger.
            set
            {
                mFlowDirection = value;
                Refresh();
            }
        }

        [Browsable(false)]
        public override bool IsSuspendLayout
        {
            get
            {
                return this.mIsSuspendLayout;
            }
            // Suspending zeroes AutoScrollMinSize. Resuming runs PerformLayout when
            // skAutoSizeSubview is false; otherwise it sets only the scroll extent along the flow
            // axis from GetActualHeight or GetActualWidth. Every resume ends with a repaint.
            set
            {
                this.mIsSuspendLayout = value;
                if (value)
                {
                    AutoScrollMinSize = new Size(0, 0);
                }
                else
                {
                    if (mAutoSizeSubview == false)
                    {
                        PerformLayout();
                    }
                    else if (skFlowDirection == FlowDirection.TopDown || skFlowDirection == FlowDirection.BottomUp)
                    {
                        AutoScrollMinSize = new Size(0, GetActualHeight());
                    }
                    else if (skFlowDirection == FlowDirection.LeftToRight || skFlowDirection == FlowDirection.RightToLeft)
                    {
                        AutoScrollMinSize = new Size(GetActualWidth(), 0);
                    }
                    this.Refresh();
                }
            }
        }

        public bool skAutoSizeSubview
        {
            get
            {
                return mAutoSizeSubview;
            }
            set
            {
                mAutoSizeSubview = value;
            }
        }

        public string skGroupName
        {
            get { return mGroupName; }
            set { mGroupName = value; Refresh(); }
        }

        public Font skGroupNameFont
        {
            get { return mGroupNameFont; }
            set { mGroupNameFont = value; Refresh(); }
        }

        public Color skGroupNameColor
        {
            get { return mGroupNameColor; }
            set { mGroupNameColor = value; Refresh(); }
        }

        public Color skGridColor
        {
            get { return mGridColor; }
            set { mGridColor = value; Refresh(); }
        }

        public int skMarginItem
        {
            get { return mMarginItem; }
            set { mMarginItem = value; AutoLayout(); }
        }

        public int skGroupNamePlaceItem
        {
            get { return mGroupNamePlaceItem; }
            set { mGroupNamePlaceItem = value; AutoLayout(); }
        }

        public Point skGroupNameOffset
        {
            get { return mGroupNameOffset; }
            set { mGroupNameOffset = value; Refresh(); }
        }

        public bool skShowGroup
        {
            get { return mShowGroup; }
            set { mShowGroup = value; Refresh(); }
        }

        public bool skShowGrid
        {
            get { return mShowGrid; }
            set { mShowGrid = value; Refresh(); }
        }

        public Image skSplitImage
        {
            get
            {
                return mSplitImage;
            }

            set
            {
                mSplitImage = value;
                Refresh();
            }
        }

        public bool skShowNoData
        {
            get
            {
                return mShowNoData;
            }

            set
            {
                mShowNoData = value;
                Refresh();
            }
        }

        public Image skNoDataImage
        {
            get
            {
                return mNoDataIcon;
            }

            set
            {
                mNoDataIcon = value;
                Refresh();
            }
        }

        public string skNoDataText
        {
            get
            {
                return mNoDataText;
            }

            set
            {
                mNoDataText = value;
                Refresh();
            }
        }

        public Font skNoDataTextFont
        {
            get { return mNoDataTextFont; }
            set { mNoDataTextFont = value; Refresh(); }
        }

        public Color skNoDataTextColor
        {
            get { return mNoDataTextColor; }
            set { mNoDataTextColor = value; Refresh(); }
        }

        public bool skCustomNoDataTextPosition
        {
            get { return mCustomNoDataTextPosition; }
            set { mCustomNoDataTextPosition = value; Refresh(); }
        }

        public int skNoDataTextPosition
        {
            get { return mNoDataTextPosition; }
            set { mNoDataTextPosition = value; Refresh(); }
        }

        /// <summary>
        /// Runs only when skControlEnabled. skIsResizing blocks re-entry while the layout work
        /// below runs, and ResizeSize records the size after each full pass.
        /// </summary>
        protected override void OnResize(EventArgs e)
        {
            if (skControlEnabled)
            {
                base.OnResize(e);

                if (skIsResizing) 
                {
                    return;
                }

                skIsResizing = true;

                Size? oldSize = ResizeSize;

                int horFlag = 0, verFlag = 0, horAdd = 0, verAdd = 0;

                if (oldSize.HasValue)
                {
                    horAdd = Width - oldSize.Value.Width - horFlag;
                    verAdd = Height - oldSize.Value.Height - verFlag;
                }

                // CreateLayout runs before the skip check, so it sees every resize.
                CreateLayout();

                // One-shot skip: the flag is cleared and AutoLayout does not run, and ResizeSize
                // is not updated on this path.
                if (mSkipNextResizeLayout)
                {
                    mSkipNextResizeLayout = false;
                    skIsResizing = false;
                    return;
                }

                if (!IsSuspendLayout)
                {
                    AutoLayout();
                }

                ResizeSize = Size;
                skIsResizing = false;
            }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            // Clicks on a child are forwarded to this panel's OnMouseClick, and the MouseEventArgs
            // keep the child's own coordinates. A new handler is attached each time a child is
            // added.
            e.Control.MouseClick += (sender, args) => OnMouseClick(args);
            if (!IsSuspendLayout)
            {
                AutoLayout();
            }
        }

        /// <summary>
        /// Returns false while layout is suspended. Otherwise it changes only the flow-axis part of
        /// AutoScrollMinSize, and only when that part differs from the measured extent; it keeps
        /// the other part and returns true.
        /// </summary>
        public virtual bool AutoSizeByScrollView()
        {
            if (IsSuspendLayout)
            {
                return false;
            }
            if (mFlowDirection == FlowDirection.TopDown || mFlowDirection == FlowDirection.BottomUp)
            {
                if (AutoScrollMinSize.Height != GetActualHeight())
                {
                    AutoScrollMinSize = new Size(AutoScrollMinSize.Width, GetActualHeight());
                }
            }
            if (mFlowDirection == FlowDirection.LeftToRight || mFlowDirection == FlowDirection.RightToLeft)
            {
                if (AutoScrollMinSize.Width != GetActualWidth())
                {
                    AutoScrollMinSize = new Size(GetActualWidth(), AutoScrollMinSize.Height);
                }
            }
            return true;
        }

        /// <summary>
        /// Chains entry positions along the flow axis, with the cross-axis coordinate fixed at 0.
        /// The repaint tail runs only when refreshUI is true.
        /// </summary>
        public virtual void AutoLayout(bool refreshUI = false)
        {
            if (IsSuspendLayout)
            {
                return;
            }

            if (mFlowDirection == FlowDirection.TopDown || mFlowDirection == FlowDirection.BottomUp)
            {
                int y = 0, x = 0;
                if (skFlowDirection == FlowDirection.TopDown) 
                {
                    if (skControlsInfoList != null)
                    {
                        // TopDown: the first entry starts at (0, 0), and each later entry takes
                        // its Y from the previous entry's Point_top_right_add_mMarginItem.Y. The
                        // loop runs in list order, so that entry was already set earlier in this
                        // pass.
                        for (int i = 0; i < skControlsInfoList.Count; i++)
                        {
                            if (i != 0) //得到y
                            {
                                ControlInfo info = skControlsInfoList[i - 1];
                                y = info.Point_top_right_add_mMarginItem.Y;
                            }
                            skControlsInfoList[i].Point_top_left_add_mMarginItem = new Point(x, y);
                        }
                    }

                }
                if (skFlowDirection == FlowDirection.BottomUp)
                {
                    if (skControlsInfoList != null)
                    {
                        // BottomUp walks from the last entry, placed at (0, 0), to the first; each
                        // entry takes its Y from the following entry's
                        // Point_bottom_right_sub_mMarginItem.Y.
                        for (int i = skControlsInfoList.Count - 1; i >= 0; i--)
                        {
                            if (i != skControlsInfoList.Count - 1) //得到y
                            {
                                ControlInfo info = skControlsInfoList[i + 1];
                                y = info.Point_bottom_right_sub_mMarginItem.Y;
                            }
                            skControlsInfoList[i].Point_top_left_add_mMarginItem = new Point(x, y);
                        }
                    }
                }
            }
            else
            {
                int x = 0, y = 0;
                if (skFlowDirection == FlowDirection.LeftToRight)
                {
                    if (skControlsInfoList != null)
                    {
                        // LeftToRight follows TopDown along X: the first entry is at (0, 0), and
                        // each later one is at the previous entry's
                        // Point_top_right_add_mMarginItem.X.
                        for (int i = 0; i < skControlsInfoList.Count; i++)
                        {
                            if (i != 0) //得到x
                            {
                                ControlInfo info = skControlsInfoList[i - 1];
                                x = info.Point_top_right_add_mMarginItem.X;
                            }
                            skControlsInfoList[i].Point_top_left_add_mMarginItem = new Point(x, y);
                        }
                    }
                }
                if (skFlowDirection == FlowDirection.RightToLeft)
                {
                    if (skControlsInfoList != null)
                    {
                        // RightToLeft starts at the last entry and takes each X from the next
                        // entry's Point_bottom_right_sub_mMarginItem.X.
                        for (int i = skControlsInfoList.Count - 1; i >= 0; i--)
                        {
                            if (i != skControlsInfoList.Count - 1) //得到x
                            {
                                ControlInfo info = skControlsInfoList[i + 1];
                                x = info.Point_bottom_right_sub_mMarginItem.X;
                            }
                            skControlsInfoList[i].Point_top_left_add_mMarginItem = new Point(x, y);
                        }
                    }
                }
            }

            // By default only positions change; a caller that wants the scroll extent updated
            // passes refreshUI true. Refresh is then called only if AutoSizeByScrollView returns
            // false.
            if (refreshUI == false)
            {
                return;
            }

            if (mFlowDirection == FlowDirection.TopDown || mFlowDirection == FlowDirection.BottomUp)
            {
                if (AutoSizeByScrollView() == false)
                {
                    Refresh();
                }
            }
            else
            {
                if (AutoSizeByScrollView() == false)
                {
                    Refresh();
                }
            }
        }

        /// <summary>
        /// Returns the larger of the margin-inclusive bottom and the plain bottom over all items,
        /// or 1 when there is no info list or it is empty.
        /// </summary>
        public int GetActualHeight()
        {
            if (skControlsInfoList != null && skControlsInfoList.Count > 0)
            {
                int a = skControlsInfoList.Max(x => { return x.Point_bottom_right_mMarginItem.Y; });
                int b = skControlsInfoList.Max(x => { return x.Bottom; });

                Console.WriteLine(" -- skFlowLayoutPanel a=" + a + " b=" + b + " --");

                return Math.Max(a, b);
            }
            return 1;
        }

        /// <summary>
        /// Works like GetActualHeight but measures from the first entry's Left: a = 300, b = 280
        /// and a first Left of 20 give 280. An empty or missing list gives 1.
        /// </summary>
        public int GetActualWidth()
        {
            if (skControlsInfoList != null && skControlsInfoList.Count > 0)
            {
                int a = skControlsInfoList.Max(x => { return x.Point_bottom_right_mMarginItem.X; });
                int b = skControlsInfoList.Max(x => { return x.Right; });

                Console.WriteLine(" -- skFlowLayoutPanel a=" + a + " b=" + b + " --");

                return Math.Max(a, b) - skControlsInfoList[0].Left;
            }
            return 1;
        }

        /// <summary>
        /// After the base paint, draws the group label, then the grid, the split images and the
        /// no-data content; the last three need a non-null info list.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            
            // The label is anchored to the first or last item depending on direction and mode.
            // Mode 0 centres it within a 22 px band beside the item. Mode 1 places it in the
            // margin gap, and for horizontal flow at the bottom of the panel. Other mode values
            // draw no label. An empty info list draws no label.
            if (skShowGroup && mGroupName.Length > 0 && skControlsInfoList != null && skControlsInfoList.Count > 0)
            {
                switch (mFlowDirection)
                {
                    case FlowDirection.LeftToRight:
                        {
                            Point point_top_left_add_mMarginItem = skControlsInfoList[0].Point_top_left_add_mMarginItem;
                            Size size = TextRenderer.MeasureText(mGroupName, mGroupNameFont);
                            
                            switch (mGroupNamePlaceItem)
                            {
                                case 0:
                                    // Mode 0: a text height of 18 puts the label (22 - 18) / 2 = 2
                                    // pixels above the first entry's margin point, plus the
                                    // offset.
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem.X, point_top_left_add_mMarginItem.Y - ((22 - size.Height) / 2)) + (Size)mGroupNameOffset);
                                    break;
                                case 1:
                                    // Mode 1 centres the text in the gap after the margin point,
                                    // using integer division. With mMarginItem 15 and a text width
                                    // of 40, (15 - 40) / 2 is -12, so X is the point's X + 27 plus
                                    // the offset's X. The Y sits at the panel's bottom edge.
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point((point_top_left_add_mMarginItem.X + mMarginItem) - ((mMarginItem - size.Width) / 2) + mGroupNameOffset.X, Height - 1 - size.Height));
                                    break;
                            }
                        }
                        break;
                    case FlowDirection.RightToLeft:
                        {
                            // RightToLeft anchors the label to the last entry, where the
                            // RightToLeft chain starts.
                            Point point_top_left_add_mMarginItem2 = skControlsInfoList[skControlsInfoList.Count - 1].Point_top_left_add_mMarginItem;
                            Size size2 = TextRenderer.MeasureText(mGroupName, mGroupNameFont);
                            switch (mGroupNamePlaceItem)
                            {
                                case 0:
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem2.X, point_top_left_add_mMarginItem2.Y - ((22 - size2.Height) / 2)) + (Size)mGroupNameOffset);
                                    break;
                                case 1:
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point((point_top_left_add_mMarginItem2.X + mMarginItem) - ((mMarginItem - size2.Width) / 2), Height - 1 - size2.Height));
                                    break;
                            }
                        }
                        break;
                    case FlowDirection.TopDown:
                        {
                            Point point_top_left_add_mMarginItem;
                            Size size = TextRenderer.MeasureText(mGroupName, mGroupNameFont);
                            switch (mGroupNamePlaceItem)
                            {
                                case 0:
                                    // TopDown mode 0 uses the first entry and centres the text on
                                    // a 22-pixel width: a text width of 30 gives (22 - 30) / 2 =
                                    // -4, so X is the point's X + 5.
                                    point_top_left_add_mMarginItem = skControlsInfoList[0].Point_top_left_add_mMarginItem;
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem.X + 1 - ((22 - size.Width) / 2), point_top_left_add_mMarginItem.Y) + (Size)mGroupNameOffset);
                                    break;
                                case 1:
                                    // Mode 1 uses the last entry and places the label in the
                                    // margin gap below its point. With mMarginItem 15 and a text
                                    // height of 18, (15 - 18) / 2 is -1, so Y is the point's Y +
                                    // 17 and X is one pixel left of the point.
                                    point_top_left_add_mMarginItem = skControlsInfoList[skControlsInfoList.Count - 1].Point_top_left_add_mMarginItem;
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem.X - 1, (point_top_left_add_mMarginItem.Y + mMarginItem - ((mMarginItem - size.Height) / 2)) + 1) + (Size)mGroupNameOffset);
                                    break;
                            }
                        }
                        break;
                    case FlowDirection.BottomUp:
                        {
                            Point point_top_left_add_mMarginItem;
                            Size size = TextRenderer.MeasureText(mGroupName, mGroupNameFont);
                            switch (mGroupNamePlaceItem)
                            {
                                case 0:
                                    // BottomUp swaps the anchors: mode 0 uses the last entry and
                                    // mode 1 the first.
                                    point_top_left_add_mMarginItem = skControlsInfoList[skControlsInfoList.Count - 1].Point_top_left_add_mMarginItem;
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem.X + 1 - ((22 - size.Width) / 2), point_top_left_add_mMarginItem.Y) + (Size)mGroupNameOffset);
                                    break;
                                case 1:
                                    point_top_left_add_mMarginItem = skControlsInfoList[0].Point_top_left_add_mMarginItem;
                                    e.Graphics.DrawString(mGroupName, mGroupNameFont, new SolidBrush(mGroupNameColor), new Point(point_top_left_add_mMarginItem.X - 1, (point_top_left_add_mMarginItem.Y + mMarginItem - ((mMarginItem - size.Height) / 2)) + 1) + (Size)mGroupNameOffset);
                                    break;
                            }
                            break;
                        }
                }
            }

            if (skControlsInfoList != null)
            {
                if (mShowGrid) 
                {
                    // Grid: one rectangle per entry, through the ControlInfo-to-Rectangle
                    // conversion, drawn with the split-line thickness and dash style. The dash
                    // pattern is replaced only when skSplitLineWeight is set.
                    using (Pen pen = new Pen(mGridColor, mSplitLineThickness)) 
                    {
                        pen.DashStyle = skSplitLineDashStyle;
                        if (skSplitLineWeight != null) {
                            pen.DashPattern = skSplitLineWeight;
                        }
                        foreach (ControlInfo controlInfo in skControlsInfoList) 
                        {
                            e.Graphics.DrawRectangle(pen, (Rectangle)controlInfo);
                        }
                    }
                }

                // One split image is drawn per entry, each at its own size through ResizeImage.
                // The first sits in the gap after the anchor entry's margin point; each later one
                // is placed from the neighbouring entry's margin point and centred across the gap
                // with integer division.
                if (mSplitImage != null && skControlsInfoList.Count > 0)
                {
                    switch (mFlowDirection)
                    {
                        case FlowDirection.LeftToRight:
                            {
                                Point point_top_left_add_mMarginItem = skControlsInfoList[0].Point_top_left_add_mMarginItem;
                                Rectangle toRect = new Rectangle((point_top_left_add_mMarginItem.X + mMarginItem) - ((mMarginItem - mSplitImage.Width) / 2) + mSplitImageOffset.X, point_top_left_add_mMarginItem.Y, mSplitImage.Width, mSplitImage.Height);
                                for (int i = 0; i < skControlsInfoList.Count; i++)
                                {
                                    if (i != 0) //得到x
                                    {
                                        ControlInfo info = skControlsInfoList[i - 1];
                                        // Example for mMarginItem 15 and an image 5 wide: the
                                        // image starts (15 - 5) / 2 = 5 pixels before the previous
                                        // entry's Point_top_right_add_mMarginItem.X, plus the
                                        // offset's X.
                                        toRect = new Rectangle(info.Point_top_right_add_mMarginItem.X - ((mMarginItem - mSplitImage.Width) / 2) + mSplitImageOffset.X, info.Point_top_right_add_mMarginItem.Y, mSplitImage.Width, mSplitImage.Height);
                                    }
                                    e.Graphics.DrawImage(ResizeImage(mSplitImage, toRect), toRect);
                                }
                            }
                            break;
                        case FlowDirection.RightToLeft:
                            {
                                Point point_top_left_add_mMarginItem2 = skControlsInfoList[skControlsInfoList.Count - 1].Point_top_left_add_mMarginItem;
                                Rectangle toRect2 = new Rectangle((point_top_left_add_mMarginItem2.X + mMarginItem) - ((mMarginItem - mSplitImage.Width) / 2) + mSplitImageOffset.X, point_top_left_add_mMarginItem2.Y, mSplitImage.Width, mSplitImage.Height);
                                for (int i = skControlsInfoList.Count - 1; i >= 0; i--)
                                {
                                    if (i != skControlsInfoList.Count - 1) //得到x
                                    {
                                        ControlInfo info = skControlsInfoList[i + 1];
                                        // RightToLeft places each image from the following entry's
                                        // Point_bottom_right_sub_mMarginItem: it is shifted right
                                        // by mMarginItem less the centring term, and up by
                                        // mMarginItem.
                                        toRect2 = new Rectangle((info.Point_bottom_right_sub_mMarginItem.X + mMarginItem) - ((mMarginItem - mSplitImage.Width) / 2) + mSplitImageOffset.X, info.Point_bottom_right_sub_mMarginItem.Y - mMarginItem, mSplitImage.Width, mSplitImage.Height);
                                    }                                    
                                    e.Graphics.DrawImage(ResizeImage(mSplitImage, toRect2), toRect2);
                                }
                            }
                            break;
                        case FlowDirection.TopDown:
                            {
                                Point point_top_left_add_mMarginItem3 = skControlsInfoList[0].Point_top_left_add_mMarginItem;
                                Rectangle toRect3 = new Rectangle(point_top_left_add_mMarginItem3.X, point_top_left_add_mMarginItem3.Y + mMarginItem - ((mMarginItem - mSplitImage.Height) / 2) + mSplitImageOffset.Y, mSplitImage.Width, mSplitImage.Height);
                                for (int i = 0; i < skControlsInfoList.Count; i++)
                                {
                                    if (i != 0) //得到y
                                    {
                                        ControlInfo info = skControlsInfoList[i - 1];
                                        toRect3 = new Rectangle(info.Point_top_right_add_mMarginItem.X, info.Point_top_right_add_mMarginItem.Y - ((mMarginItem - mSplitImage.Height) / 2) + mSplitImageOffset.Y, mSplitImage.Width, mSplitImage.Height);
                                    }
                                    e.Graphics.DrawImage(ResizeImage(mSplitImage, toRect3), toRect3);
                                }
                            }
                            break;
                        case FlowDirection.BottomUp:
                            {
                                Point point_top_left_add_mMarginItem4 = skControlsInfoList[skControlsInfoList.Count - 1].Point_top_left_add_mMarginItem;
                                Rectangle toRect4 = new Rectangle(point_top_left_add_mMarginItem4.X, point_top_left_add_mMarginItem4.Y + mMarginItem - ((mMarginItem - mSplitImage.Height) / 2) + mSplitImageOffset.Y, mSplitImage.Width, mSplitImage.Height);
                                for (int i = skControlsInfoList.Count - 1; i >= 0; i--)
                                {
                                    if (i != skControlsInfoList.Count - 1) //得到y
                                    {
                                        ControlInfo info = skControlsInfoList[i + 1];
                                        // BottomUp uses the following entry's
                                        // Point_top_right_add_mMarginItem and shifts up by
                                        // mMarginItem before centring.
                                        toRect4 = new Rectangle(info.Point_top_right_add_mMarginItem.X, info.Point_top_right_add_mMarginItem.Y + -mMarginItem - ((mMarginItem - mSplitImage.Height) / 2) + mSplitImageOffset.Y, mSplitImage.Width, mSplitImage.Height);
                                    }
                                    e.Graphics.DrawImage(ResizeImage(mSplitImage, toRect4), toRect4);
                                }
                            }
                            break;
                    }
                }

                // The no-data content is drawn whenever mShowNoData is set, however many entries
                // exist.
                if (mShowNoData)
                {
                    if (mNoDataIcon != null)
                    {
                        Rectangle rect = new Rectangle(0, 0, mNoDataIcon.Width, mNoDataIcon.Height);
                        // The icon is right-aligned and vertically centred: a 400x300 panel and a
                        // 64x64 icon give (336, 118), plus the offset's Y. With a split image set,
                        // the icon moves to X = 200 - 32 = 168, plus the offset's X.
                        Rectangle toRect5 = new Rectangle(new Point(Width - 0 - rect.Width, Height / 2 - rect.Height / 2 + mSplitImageOffset.Y), rect.Size);
                        if (mSplitImage != null)
                        {
                            toRect5.X = Width / 2 - rect.Width / 2 + mSplitImageOffset.X;
                        }
                        e.Graphics.DrawImage(ResizeImage(mNoDataIcon, toRect5), toRect5);
                    }

                    if (mNoDataText.Length > 0)
                    {
                        Size size = TextRenderer.MeasureText(mNoDataText, mNoDataTextFont);
                        // With an icon, the text goes mNoDataIconPlaceText below centre and the
                        // method returns. Without an icon, the text is raised by the first item's
                        // height, or centred when the info list is empty.
                        if (mNoDataIcon != null)
                        {
                            // Right-aligned text. The return ends OnPaint here, after everything
                            // else has already been drawn.
                            e.Graphics.DrawString(mNoDataText, mNoDataTextFont, new SolidBrush(mNoDataTextColor), new Point(Width - 0 - size.Width, Height / 2 - size.Height / 2 + mNoDataIconPlaceText + mSplitImageOffset.Y));
                            return;
                        }
                        // Example: a panel height of 300 and a first entry 40 high put the text's
                        // top at 150 - 40 = 110, plus the offset's Y. With no entries, a text 30
                        // high goes to 150 - 15 = 135.
                        e.Graphics.DrawString(mNoDataText, mNoDataTextFont, new SolidBrush(mNoDataTextColor), new Point(Width - 0 - size.Width, Height / 2 - (skControlsInfoList.Count > 0 ? skControlsInfoList[0].Height : size.Height / 2) + mSplitImageOffset.Y));
                    }
                }
            }
        }
    }
}
