/*
 * Panel control built on skPanel that keeps display settings for a group heading, grid lines, a
 * no-data prompt, item spacing and scrolling, and paints the heading and prompt itself. Property
 * setters store their value and then either ask for a repaint once the window handle exists, or
 * call the virtual AutoLayout when the change moves items. Adding a visible child runs
 * AutoSizeScrollView and AutoLayout, and can also hook the child's AutoSizeChanged so later size
 * changes re-run AutoSizeScrollView. OnPaint clears the background and shifts drawing by the
 * scroll offset when a heading is shown. It then draws the heading and, when the reported content
 * width and height are both under one pixel, a centred icon and text. OnResize and SuspendLayout
 * serialize on one private lock object.
 */
using System;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.ComponentModel;
using System.Windows.Forms;
using System.Windows.Forms.Layout;

namespace quameVik.CoreModule
{
	/// <summary>
	/// FlowLayoutPanel
	/// </summary>
	public class skFlowLayoutPanel : skPanel, IExtenderProvider
	{
		private FlowLayoutSettings settings;
		/// <summary>
		/// Lock shared by OnResize and SuspendLayout, so a resize and a layout suspension entered
		/// from different threads run one at a time instead of interleaving.
		/// </summary>
		private object syncThis = new object();
		
		/// <summary>
		/// 分组名称
		/// </summary>
		protected string mGroupName = "";
		/// <summary>
		/// 分组名称字体
		/// </summary>
		protected Font mGroupNameFont = new Font("微软雅黑", 10.25F);
		/// <summary>
		/// 分组名称颜色
		/// </summary>
		protected Color mGroupNameColor = Color.FromArgb(35, 35, 35);
		/// <summary>
		/// 分组名称偏移值
		/// </summary>
		protected Point mGroupNameOffset = new Point(6, 0);
		/// <summary>
		/// Item直接间距
		/// </summary>
		protected int mMarginItem = 8;
		/// <summary>
		/// 分组名称和Item直接间隔
		/// </summary>
		protected int mGroupNamePlaceItem = 16;
		/// <summary>
		/// 是否显示分组
		/// </summary>
		protected bool mShowGroup;
		/// <summary>
		/// 是否显示Grid
		/// </summary>
		protected bool mShowGrid;
		/// <summary>
		/// 是否显示无数据提示
		/// </summary>
		protected bool mShowNoData = true;
		/// <summary>
		/// 最小显示数量
		/// </summary>
		protected int mVisibleItemCount;
		/// <summary>
		/// 无数据提示图标
		/// </summary>
		protected Image mNoDataIcon;
		/// <summary>
		/// 无数据提示文本
		/// </summary>
		protected string mNoDataText = "";
		/// <summary>
		/// 无数据提示文本字体
		/// </summary>
		protected Font mNoDataTextFont;
		/// <summary>
		/// 无数据提示文本颜色
		/// </summary>
		protected Color mNoDataTextColor;
		/// <summary>
		/// 是否自定义无数据提示文本图标垂直偏移值
		/// </summary>
		protected bool mCustomNoDataTextPosition;
		/// <summary>
		/// 无数据提示文本图标垂直偏移值
		/// </summary>
		protected int mNoDataTextPosition;
		/// <summary>
		/// 无数据提示文本图标垂直间距
		/// </summary>
		protected int mNoDataIconPlaceText = 15;
		/// <summary>
		/// Grid颜色
		/// </summary>
		protected Color mGridColor = Color.FromArgb(237, 237, 237);
		/// <summary>
		/// 排列方向
		/// </summary>
		protected FlowDirection mFlowDirection;
		/// <summary>
		/// 分割线图片
		/// </summary>
		protected Image mSplitImage;
		/// <summary>
		/// 自适应大小
		/// </summary>
		protected bool mAutoSizing;
		/// <summary>
		/// 自适应子控件大小
		/// </summary>
		protected bool mAutoSizeSubview;
		/// <summary>
		/// 刷新滚动
		/// </summary>
		protected bool mAutoSizeScrollView = true;
		/// <summary>
		/// 原始间距
		/// </summary>
		private int mOldPaddingLeft;
		/// <summary>
		/// 原始间距
		/// </summary>
		private int mOldPaddingTop;
		/// <summary>
		/// 是否显示横向滚动
		/// </summary>
		protected bool mShowHorizontalScroll;
		/// <summary>
		/// 是否显示纵向滚动
		/// </summary>
		protected bool mShowVerticalScroll;
		/// <summary>
		/// 是否有横向滚动
		/// </summary>
		protected bool mHorizontalScrollVisible;
		/// <summary>
		/// 是否有纵向滚动
		/// </summary>
		protected bool mVerticalScrollVisible;
		
		/// <summary>
		/// 初始化
		/// </summary>
		public skFlowLayoutPanel() : base()
		{
		}
		
		/// <summary>
		/// 滚动到指定控件
		/// </summary>
		protected override Point ScrollToControl(Control activeControl)
		{
			// Returning the current display origin leaves the scroll position where it is when a
			// child gains focus, instead of the base behaviour of scrolling that child into view.
			return DisplayRectangle.Location;
		}
		
		/// <summary>
		/// 创建布局
		/// </summary>
		protected virtual void CreateLayout()
		{
			
		}
		
		/// <summary>
		/// 获取是否分行(Undefined)
		/// </summary>
		[DefaultValue(false)]
		[DisplayName("FlowBreak")]
		public bool GetFlowBreak(Control control)
		{
			return true;
		}
		
		/// <summary>
		/// 设置是否分行(Undefined)
		/// </summary>
		[DisplayName("FlowBreak")]
		public void SetFlowBreak(Control control, bool value)
		{
			
		}
		
		/// <summary>
		/// 布局机制
		/// </summary>
		public override LayoutEngine LayoutEngine
		{
			get
			{
				// The base engine handles docking and anchoring; item placement is left to
				// AutoLayout.
				return base.LayoutEngine;
			}
		}

		/// <summary>
		/// 是否分页
		/// </summary>
		public bool WrapContents
		{
			get
			{
				return true;
			}
			set
			{
				
			}
		}

		/// <summary>
		/// 是否具备扩展工具
		/// </summary>
		bool IExtenderProvider.CanExtend(object obj)
		{
			return true;
		}

		/// <summary>
		/// 排列方向
		/// </summary>
		public FlowDirection skFlowDirection
		{
			get
			{
				return mFlowDirection;
			}
			set
			{
				// The direction is stored first because the padding capture below reads
				// mFlowDirection to decide which edge counts as the leading one.
				mFlowDirection = value;
				// The left padding is captured only while horizontal scrolling is on, so
				// ShowHorizontalScroll must be set before skFlowDirection. For RightToLeft flow
				// the right padding is the leading edge and is recorded instead; for example,
				// Padding (4, 0, 12, 0) with RightToLeft stores 12.
				if (mShowHorizontalScroll)
				{
					mOldPaddingLeft = mFlowDirection == FlowDirection.RightToLeft ? Padding.Right : Padding.Left;
				}
				// Top padding is recorded only when vertical scrolling is enabled at the moment
				// the direction is set; otherwise mOldPaddingTop keeps its previous value.
				if (mShowVerticalScroll)
				{
					mOldPaddingTop = Padding.Top;
				}
			}
		}
		
		/// <summary>
		/// 是否显示水平滚动
		/// </summary>
		public bool ShowHorizontalScroll
		{
			get
			{
				return mShowHorizontalScroll;
			}
			set
			{
				mShowHorizontalScroll = value;
				// The repaint is requested only after the window handle exists; before that there
				// is nothing on screen, and the first paint reads the new value anyway.
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 是否显示纵向滚动
		/// </summary>
		public bool ShowVerticalScroll
		{
			get
			{
				return mShowVerticalScroll;
			}
			set
			{
				mShowVerticalScroll = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 是否有水平滚动
		/// </summary>
		public bool HorizontalScrollVisible
		{
			get
			{
				return mHorizontalScrollVisible;
			}
		}
		
		/// <summary>
		/// 是否有纵向滚动
		/// </summary>
		public bool VerticalScrollVisible
		{
			get
			{
				return mVerticalScrollVisible;
			}
		}
		
		/// <summary>
		/// 锁定布局
		/// </summary>
		[Browsable(false)]
		public override bool IsSuspendLayout
		{
			get
			{
				return true;
			}
			set
			{
				
			}
		}
		
		/// <summary>
		/// 刷新子控件大小(宽度固定)
		/// </summary>
		public bool skAutoSizeSubview
		{
			get
			{
				return mAutoSizeSubview;
			}
			set
			{
				mAutoSizeSubview = value;
				// A relayout runs only when both subview sizing and mAutoSizing are on; turning
				// the flag off leaves the current item positions untouched.
				if (mAutoSizeSubview && mAutoSizing)
				{
					AutoLayout();
				}
			}
		}
		
		/// <summary>
		/// 分组名称
		/// </summary>
		public string skGroupName
		{
			get
			{
				return mGroupName;
			}
			set
			{
				mGroupName = value;
				// An empty name is replaced by a fixed fallback label, so skGroupName never reads
				// back as empty after a set. A null value is not accepted, because its Length is
				// read here.
				if (mGroupName.Length == 0)
				{
					mGroupName = "其他";
				}
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 分组名称字体
		/// </summary>
		public Font skGroupNameFont
		{
			get
			{
				return mGroupNameFont;
			}
			set
			{
				// No repaint is requested here; the new font appears only at the next paint
				// triggered by something else.
				mGroupNameFont = value;
			}
		}
		
		/// <summary>
		/// 分组名称字体颜色
		/// </summary>
		public Color skGroupNameColor
		{
			get
			{
				return mGroupNameColor;
			}
			set
			{
				mGroupNameColor = value;
				// The repaint is skipped while the group heading is hidden, since the colour is
				// not drawn then.
				if (mShowGroup && base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 分割线条颜色
		/// </summary>
		public Color skGridColor
		{
			get
			{
				return mGridColor;
			}
			set
			{
				mGridColor = value;
				// As with the heading colour, the repaint happens only when grid lines are shown
				// and the handle exists.
				if (mShowGrid && base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// Item控件间距
		/// </summary>
		public int skMarginItem
		{
			get
			{
				return mMarginItem;
			}
			set
			{
				mMarginItem = value;
				// Spacing changes move items rather than only their look, so the panel relays out
				// instead of only invalidating.
				if (base.IsHandleCreated)
				{
					AutoLayout();
				}
			}
		}
		
		/// <summary>
		/// 分组名称和第一行控件间距
		/// </summary>
		public int skGroupNamePlaceItem
		{
			get
			{
				return mGroupNamePlaceItem;
			}
			set
			{
				// Stored without a relayout or repaint; the new gap takes effect the next time
				// AutoLayout runs.
				mGroupNamePlaceItem = value;
			}
		}
		
		/// <summary>
		/// 分组名称偏移值
		/// </summary>
		public Point skGroupNameOffset
		{
			get
			{
				return mGroupNameOffset;
			}
			set
			{
				// Stored without a repaint; OnPaint reads the offset as the heading's top-left
				// corner on the next paint.
				mGroupNameOffset = value;
			}
		}
		
		/// <summary>
		/// 显示分组名称
		/// </summary>
		public bool skShowGroup
		{
			get
			{
				return mShowGroup;
			}
			set
			{
				mShowGroup = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 显示分割线条
		/// </summary>
		public bool skShowGrid
		{
			get
			{
				return mShowGrid;
			}
			set
			{
				mShowGrid = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 详细区分割线
		/// </summary>
		public Image skSplitImage
		{
			get
			{
				return mSplitImage;
			}
			set
			{
				mSplitImage = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 是否显示无数据提示
		/// </summary>
		public bool skShowNoData
		{
			get
			{
				return mShowNoData;
			}
			set
			{
				mShowNoData = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 无数据提示图标
		/// </summary>
		public Image skNoDataImage
		{
			get
			{
				return mNoDataIcon;
			}
			set
			{
				mNoDataIcon = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 无数据提示文本
		/// </summary>
		public string skNoDataText
		{
			get
			{
				return mNoDataText;
			}
			set
			{
				mNoDataText = value;
				if (base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 无数据提示文本字体
		/// </summary>
		public Font skNoDataTextFont
		{
			get
			{
				return mNoDataTextFont;
			}
			set
			{
				// Unlike the colour and position setters, a font change does not request a
				// repaint; OnPaint falls back to the control's Font while this is null.
				mNoDataTextFont = value;
			}
		}
		
		/// <summary>
		/// 无数据提示文本字体颜色
		/// </summary>
		public Color skNoDataTextColor
		{
			get
			{
				return mNoDataTextColor;
			}
			set
			{
				mNoDataTextColor = value;
				if (mShowNoData && base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 是否自定义无数据提示文本图标垂直偏移值
		/// </summary>
		public bool skCustomNoDataTextPosition
		{
			get
			{
				return mCustomNoDataTextPosition;
			}
			set
			{
				mCustomNoDataTextPosition = value;
				if (mShowNoData && base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 无数据提示文本垂直偏移值
		/// </summary>
		public int skNoDataTextPosition
		{
			get
			{
				return mNoDataTextPosition;
			}
			set
			{
				mNoDataTextPosition = value;
				if (mShowNoData && base.IsHandleCreated)
				{
					base.Invalidate();
				}
			}
		}
		
		/// <summary>
		/// 改变大小
		/// </summary>
		protected override void OnResize(EventArgs e)
		{
			// The base resize, and any layout it triggers, runs under syncThis so it cannot
			// overlap a SuspendLayout call made through this class.
			lock (syncThis)
			{
				base.OnResize(e);
			}
		}
		
		/// <summary>
		/// 锁定布局
		/// </summary>
		public new void SuspendLayout()
		{
			// Declared with new, so the lock applies only when the call is made through an
			// skFlowLayoutPanel reference; a call through a Control reference goes straight to the
			// base method.
			lock (syncThis)
			{
				base.SuspendLayout();
			}
		}
		
		/// <summary>
		/// 添加控件
		/// </summary>
		protected override void OnControlAdded(ControlEventArgs e)
		{
			// While scroll-view sizing is on and subview sizing is off, each added child gets a
			// handler that re-runs AutoSizeScrollView whenever that child's AutoSize setting
			// changes.
			if (mAutoSizeScrollView && !mAutoSizeSubview)
			{
				e.Control.AutoSizeChanged += delegate
				{
					AutoSizeScrollView();
				};
			}
			// A visible child triggers an immediate resize and relayout unless subview sizing is
			// on and the panel already has a positive width. For example, with mAutoSizeSubview
			// true and Width 0 the layout still runs; with Width 200 it does not.
			if (e.Control.Visible && ((!mAutoSizeSubview) || (!(Width > 0))))
			{
				AutoSizeScrollView();
				AutoLayout();
			}
			// The base call comes last, so ControlAdded subscribers see the child already placed.
			base.OnControlAdded(e);
		}

		/// <summary>
		/// 刷新滚动控件布局
		/// </summary>
		public virtual void AutoSizeScrollView()
		{
			
		}

		/// <summary>
		/// 自动刷新Item位置
		/// </summary>
		public virtual void AutoLayout(bool refreshUI = false)
		{
			
		}
		
		/// <summary>
		/// 获取控件内数据实际高度(不能小于0)
		/// </summary>
		public int GetActualHeight()
		{
			return 0;
		}
		
		/// <summary>
		/// 获取控件内数据实际宽度(不能小于0)
		/// </summary>
		public int GetActualWidth()
		{
			return 0;
		}
		
		/// <summary>
		/// 重绘事件
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			// When a minimum or maximum size is set, scroll-view sizing runs on every paint, and
			// it does so before the visibility check, so a hidden panel still runs it.
			if (mAutoSizeScrollView && (base.MinimumSize != Size.Empty || base.MaximumSize != Size.Empty))
			{
                AutoSizeScrollView();
			}
			if (!base.Visible)
			{
				return;
			}
			Graphics graphics = e.Graphics;

			// The background is cleared before base.OnPaint, so base drawing and the heading land
			// on a fresh surface each time.
			graphics.Clear(BackColor);
			graphics.SmoothingMode = SmoothingMode.AntiAlias;
			graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;
			base.OnPaint(e);
			// tw2 and th2 start as the control size and are enlarged by the scroll offset below,
			// so centring covers the scrolled content area.
			int tw2 = Width;
			int th2 = Height;
			// AutoScrollPosition is zero or negative, so translating by it moves drawing up or
			// left, and subtracting it enlarges the area. For example, scrolled 40 px down gives Y
			// = -40: the heading is drawn 40 px higher and th2 becomes Height + 40. The transform
			// stays in effect for the no-data prompt too.
			if (mShowGroup && AutoScrollPosition != Point.Empty)
			{
				if (mShowHorizontalScroll)
				{
					graphics.TranslateTransform(AutoScrollPosition.X, 0f);
					tw2 -= AutoScrollPosition.X;
				}
				if (mShowVerticalScroll)
				{
					graphics.TranslateTransform(0f, AutoScrollPosition.Y);
					th2 -= AutoScrollPosition.Y;
				}
			}
			if (mShowGroup)
			{
				// The heading box starts at mGroupNameOffset and takes the size GetSize returns
				// for the name, so long names are not clipped to the panel width.
				Size textSize = mGroupNameFont.GetSize(mGroupName);
				Rectangle textRect = new Rectangle(mGroupNameOffset.X, mGroupNameOffset.Y, textSize.Width, textSize.Height);
				TextRenderer.DrawText(graphics, mGroupName, mGroupNameFont, textRect, mGroupNameColor);
			}
			// The prompt is drawn only when both reported content dimensions are below one pixel,
			// and independently of the heading above.
			if (mShowNoData && GetActualWidth() < 1 && GetActualHeight() < 1)
			{
				// Falls back to the control's own Font when no prompt font has been set.
				Font noDataFont = mNoDataTextFont ?? Font;
				Size textSize2 = noDataFont.GetSize(mNoDataText);
				// num11 is the top Y of the prompt, first of the icon when there is one, then
				// moved down to the text.
				int num11;
				if (mCustomNoDataTextPosition)
				{
					// A custom position is used as given, ignoring the panel height and the icon
					// size.
					num11 = mNoDataTextPosition;
				}
				else if (mNoDataIcon != null)
				{
					// Centres icon, gap and text as one block. For example, th2 = 300, text height
					// 20, icon height 64 and gap 15 give (300 - 20 - 64 - 15) / 2 = 100 with
					// integer division.
					num11 = (th2 - textSize2.Height - mNoDataIcon.Height - mNoDataIconPlaceText) / 2;
				}
				else
				{
					// Text alone is centred vertically; for example, (300 - 20) / 2 = 140.
					num11 = (th2 - textSize2.Height) / 2;
				}
				if (mNoDataIcon != null)
				{
					// The icon is centred horizontally at its own pixel size; for example, tw2 =
					// 400 and icon width 64 give X = 168.
					graphics.DrawImage(mNoDataIcon, (tw2 - mNoDataIcon.Width) / 2, num11, mNoDataIcon.Width, mNoDataIcon.Height);
					// Moves the text below the icon plus the gap; continuing the example, 100 + 64
					// + 15 = 179.
					num11 += mNoDataIcon.Height + mNoDataIconPlaceText;
				}
				// The text box spans the full width tw2, and HorizontalCenter centres the text
				// within it.
				Rectangle textRect2 = new Rectangle(0, num11, tw2, textSize2.Height);
				TextRenderer.DrawText(graphics, mNoDataText, noDataFont, textRect2, mNoDataTextColor, TextFormatFlags.HorizontalCenter);
			}
		}
	}
}
