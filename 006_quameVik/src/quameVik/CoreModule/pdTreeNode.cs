/*
 * Declares a tree node that is also a table row, since it derives from skTableRow, with its
 * appearance settings, tree links, editing hooks, button slots and events side by side. Appearance
 * is split by state: background, border, text and icon each have separate colour or image slots
 * for the normal, hover, pressed, checked and disabled cases, held in protected m-prefixed fields
 * that subclasses can read. The internal constructor taking a pdTreeView seeds those fields with
 * starting values. The public constructors do not chain to it; they set no more than mText,
 * mReadOnly, ForeColor and IsLabel, and the parameterless one sets none of these. Tree links sit
 * in internal fields (treeView, parentNode, isSelected) that code in the same assembly can reach
 * directly.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Timers;
using System.Windows.Forms;
using Timer = System.Timers.Timer;

namespace quameVik.CoreModule
{
    /// <summary>
    /// DefaultMember names NodeText as the member that reflection-based late binding picks when no
    /// member name is given, for example Type.InvokeMember called with an empty name;
    /// ToolboxItem(false) on the next line keeps the type out of the Windows Forms designer
    /// toolbox, so nodes are created in code rather than dropped onto a form.
    /// </summary>
    [System.Reflection.DefaultMember("NodeText")]
    [ToolboxItem(false)]
    public class pdTreeNode : skTableRow
    {
        /// <summary>
        /// Public flag with no initializer, so it starts false whichever constructor builds the
        /// node.
        /// </summary>
        public bool IsRemove;

        #region skViewGroup

        /// <summary>
        /// Declared with explicit add and remove accessors rather than as a field-like event, so
        /// subscribing runs these accessor bodies and does not touch the clickEvent delegate field
        /// further down; every event in this class is written in this same accessor form.
        /// </summary>
        public event System.EventHandler Click {
            add { }
            remove { }
        }


        /// <summary>
        /// 发生在项目被拖动时
        /// </summary>
        public event EventHandler ItemDrag {
            add { }
            remove { }
        }

        /// <summary>
        /// 可见标记
        /// </summary>
        public int IsVisible = 1;

        public int Width {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 行 索引
        /// </summary>
        public int RowIndex;

        public Rectangle ClientRectangle {
            get { return default; }
        }
        /// <summary>
        /// 文本自动换行
        /// </summary>
        public virtual skLineBreakMode skLineBreakMode {
            get { return default(skLineBreakMode); }
            set { }
        }

        /// <summary>
        /// 标签类型NODE
        /// </summary>
        public object NodeType;
        /// <summary>
        /// 做为上级视图是否需要接收信息 (鼠标移动事件、单击事件、Caret相关事件)
        /// </summary>
        [Browsable(false)]
        public virtual bool skSuperviewReceiveMessage {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 标记：用于存储所需数据
        /// </summary>
        [Browsable(false)]
        public object skTag {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 标记：用于存储所需数据
        /// </summary>
        [Browsable(false)]
        public string skDescription {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 标记：用于存储所需数据
        /// </summary>
        [Browsable(false)]
        public object skTagEx {
            get { return default(object); }
            set { }
        }

        /// <summary>
        /// 标记：用于存储所需数据
        /// </summary>
        [Browsable(false)]
        public Type[] skViewTypes {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 标记：用于存储所需数据
        /// </summary>
        [Browsable(false)]
        public object skViewParas {
            get { return default(object); }
            set { }
        }

        /// <summary>
        /// 视图需要绘制
        /// </summary>
        [Browsable(false)]
        public bool NeedsDisplay {
            set { }
        }

        /// <summary>
        /// 获取是否可处理
        /// </summary>
        [Browsable(false)]
        public virtual bool skCanAction {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 获取是否显示Caret
        /// </summary>
        [Browsable(false)]
        public virtual bool skShowCaret {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 获取Caret尺寸
        /// </summary>
        [Browsable(false)]
        public virtual Size skCaretSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 获取Caret位置
        /// </summary>
        [Browsable(false)]
        public virtual Point skCaretLocation {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 背景色
        /// </summary>
        public virtual Color skBackgroundColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 根据背景图片自动设置AutoSize = false与背景图片大小一致
        /// </summary>
        public virtual bool skAutoSizeByBackgroudImage {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 自动调整尺寸
        /// </summary>
        public virtual bool skAutoSize {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 裁剪规则 15->0,0,15,15;0,15,15,0; -1->0,0,15,-1
        /// </summary>
        public virtual string skSplitString {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 裁剪规则
        /// </summary>
        [Browsable(false)]
        public virtual skSplit skSplit {
            get { return default(skSplit); }
            set { }
        }


        /// <summary>
        /// 背景图片
        /// </summary>
        public virtual Image skBackgroundImage {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图片的状态
        /// </summary>
        public virtual skImageState skBackgroundImageState {
            get { return default(skImageState); }
            set { }
        }

        /// <summary>
        /// 背景图片位置
        /// </summary>
        public virtual skImageAlignment skBackgroundImageAlign {
            get { return default(skImageAlignment); }
            set { }
        }

        /// <summary>
        /// 是否拉伸背景图片
        /// </summary>
        public virtual bool skBackgroundImageStretch {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 背景色-阴影
        /// </summary>
        public virtual Color skBackgroundColorShadow {
            get { return default(Color); }
            set { }
        }


        #endregion



        /// <summary>
        /// 设置视图大小 不产生size变化事件
        /// </summary>
        /// <param name="size"></param>
        public virtual void SetFrameSize(System.Drawing.Size size)
        {
        }


        /// <summary>
        /// 设置视图位置
        /// </summary>
        /// <param name="point"></param>
        public virtual void SetFrameOrigin(System.Drawing.Point point)
        {
        }


        /// <summary>
        /// 刷新视图
        /// </summary>
        public virtual void Invalidate()
        {
        }


        /// <summary>
        /// 视图需要绘制
        /// </summary>
        public virtual void SetNeedsDisplay()
        {
        }


        /// <summary>
        /// 显示光标
        /// </summary>
        protected virtual void ShowCaret()
        {
        }

        /// <summary>
        /// 获得焦点
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected virtual void OnGotFocus(EventArgs e)
        {
        }

        /// <summary>
        /// 失去焦点
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected virtual void OnLostFocus(EventArgs e)
        {
        }


        /// <summary>
        /// 鼠标移动
        /// </summary>
        /// <param name="e">MouseEventArgs</param>
        public virtual void OnMouseMove1(MouseEventArgs e)
        {
        }

        /// <summary>
        /// 鼠标按下
        /// </summary>
        /// <param name="e">MouseEventArgs</param>
        public virtual void OnMouseDown(MouseEventArgs e)
        {
        }

        /// <summary>
        /// 鼠标抬起
        /// </summary>
        /// <param name="e">MouseEventArgs</param>
        public virtual void OnMouseUp1(MouseEventArgs e)
        {
        }

        /// <summary>
        /// 鼠标进入
        /// </summary>
        /// <param name="e">EventArgs</param>
        public virtual void OnMouseEnter(EventArgs e)
        {
        }

        /// <summary>
        /// 鼠标离开
        /// </summary>
        /// <param name="e">EventArgs</param>
        public virtual void OnMouseLeave(EventArgs e)
        {
        }

        /// <summary>
        /// 粘贴文本
        /// </summary>
        protected virtual void OnPasteValue()
        {
        }

        /// <summary>
        /// 全选
        /// </summary>
        protected virtual void OnSelectAll()
        {
        }

        /// <summary>
        /// 按键按下
        /// </summary>
        protected virtual void OnKeyDown(KeyEventArgs e)
        {
        }

        /// <summary>
        /// 绘制背景
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void DrawBackground1(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }

        /// <summary>
        /// 绘制背景图片
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void DrawBackgroundImage1(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }



        /// <summary>
        /// 绘图
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void OnPaint1(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }



        /// <summary>
        /// 镶边尺寸
        /// </summary>
        public Padding skBorderPadding {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 镶边样式
        /// </summary>
        public skBorderType skBorderType {
            get { return default(skBorderType); }
            set { }
        }

        /// <summary>
        /// 三角形方位
        /// </summary>
        public skTrianglePosition skTrianglePosition {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 三角形方位 宽度
        /// </summary>
        public int skTriangleWidth {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 三角形方位 高度
        /// </summary>
        public int skTriangleHeight {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 三角形方位 偏移
        /// </summary>
        public int skTrianglePlacecCorner {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 镶边 笔颜色
        /// </summary>
        public Color skBorderStrokeColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 笔颜色 鼠标下滑
        /// </summary>
        public Color skBorderStrokeColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 笔颜色 鼠标按下
        /// </summary>
        public Color skBorderStrokeColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 笔颜色 选中
        /// </summary>
        public Color skBorderStrokeColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 填充颜色
        /// </summary>
        public Color skBorderFillColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 填充颜色 鼠标下滑
        /// </summary>
        public Color skBorderFillColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 填充颜色 鼠标按下
        /// </summary>
        public Color skBorderFillColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 镶边 填充颜色 选中
        /// </summary>
        public Color skBorderFillColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 角的颜色
        /// </summary>
        public Color skBorderCornerColor {
            get { return default(Color); }
            set { }
        }


        /// <summary>
        /// 角的弧度
        /// </summary>
        public skBorderRadius skBorderRadius {
            get { return default(skBorderRadius); }
            set { }
        }


        /// <summary>
        /// 边框宽度
        /// </summary>
        public int skBorderWidth {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 虚线模式
        /// </summary>
        public float[] skBorderDashLine {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 虚线显示
        /// </summary>
        public System.Drawing.Drawing2D.DashStyle skBorderDashStyle {
            get { return default(DashStyle); }
            set { }
        }


        /// <summary>
        /// 绘图
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void OnPaint2(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }

        /// <summary>
        /// 绘制背景图片
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void DrawBackgroundImage2(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }

        /// <summary>
        /// 监视CheckTag是否发生变化
        /// </summary>
        public event EventHandler CheckedChanged {
            add { }
            remove { }
        }

        /// <summary>
        /// 监视单击更多
        /// </summary>
        public event EventHandler MoreClick {
            add { }
            remove { }
        }

        /// <summary>
        /// 监视关闭
        /// </summary>
        public event EventHandler CloseClick {
            add { }
            remove { }
        }

        /// <summary>
        /// Protected, virtual and get-only: a subclass changes this value by overriding the getter,
        /// not by assigning to it.
        /// </summary>
        protected virtual bool AutoRefresh {
            get { return true; }
        }


        /// <summary>
        /// 计数器
        /// </summary>
        public int skTimerCountdownNumber {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 标记显示的TEXT 防止界面更新 当TEXT属性发生变化 又会被刷新回去
        /// </summary>
        public string skTextTemp {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 按钮样式
        /// </summary>
        public skButtonType skButtonType {
            get { return default(skButtonType); }
            set { }
        }


        /// <summary>
        /// 使用默认图标
        /// </summary>
        public bool skUseDefaultIcon {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 获取图标尺寸
        /// </summary>
        /// <returns>Size</returns>
        protected virtual System.Drawing.Size GetIconSize()
        {
            // default(Size) is 0 by 0, the same value as Size.Empty, so callers comparing against
            // Size.Empty treat the two alike.
            return default;
        }

        /// <summary>
        /// 复选框和标签统一宽度
        /// </summary>
        public bool skTheSameWidthOfTextAndIcon {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 组名
        /// </summary>
        public string skGroupName {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 是否选中
        /// </summary>
        protected bool mChecked;
        /// <summary>
        /// The summary just above belongs to the protected mChecked field, not to this property;
        /// subclasses can read the checked state straight from mChecked, and this property is
        /// virtual so a subclass can replace both accessors.
        /// </summary>
        public virtual bool skChecked {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 取消选 这个控制是否能被取消选中
        /// </summary>
        public virtual bool skCanCheckedCancel {
            get { return true; }
            set { }
        }


        /// <summary>
        /// Label和Text样式
        /// </summary>
        public skButtonStyle skButtonStyle {
            get { return default(skButtonStyle); }
            set { }
        }

        /// <summary>
        /// 文本
        /// </summary>
        public string skText {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 文本颜色
        /// </summary>
        public Color skTextColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 选中状态下
        /// </summary>
        public Color skTextColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 鼠标下滑
        /// </summary>
        public Color skTextColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 鼠标按下
        /// </summary>
        public Color skTextColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 禁用
        /// </summary>
        public Color skTextColorDisable {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 选中状态下 鼠标下滑
        /// </summary>
        public Color skTextColorCheckHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 选中状态下 鼠标按下
        /// </summary>
        public Color skTextColorCheckDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本颜色 选中状态下 禁用
        /// </summary>
        public Color skTextColorCheckDisable {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 线段颜色
        /// </summary>
        public Color skLineColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 线段宽度
        /// </summary>
        public int skLineWidth {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 线段高度
        /// </summary>
        public int skLineHeight {
            get { return default; }
            set { }
        }

        /// <summary>
        /// 角半径
        /// </summary>
        public skBorderRadius skLineRaduis {
            get { return default(skBorderRadius); }
            set { }
        }

        /// <summary>
        /// 文本位置
        /// </summary>
        public ContentAlignment skTextAlign {
            get { return default(ContentAlignment); }
            set { }
        }

        /// <summary>
        /// 文本字体
        /// </summary>
        public Font skTextFont {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 是否是连接标签
        /// </summary>
        public bool skIsLinkLabel {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 鼠标按下时 文本下移偏移象素
        /// </summary>
        public int skTextMouseDownPlace {
            get { return 0; }
            set { }
        }


        /// <summary>
        /// 鼠标下滑 文本下移偏移象素
        /// </summary>
        public int skTextPlaceTip {
            get { return 0; }
            set { }
        }


        /// <summary>
        /// 末尾省略...
        /// </summary>
        public bool skEndEllipsis {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 文本阴影
        /// </summary>
        public bool skShadow {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 文本阴影颜色
        /// </summary>
        public Color skShadowColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 文本阴影偏移
        /// </summary>
        public Point skShadowOffset {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 背景图-一般状态
        /// </summary>
        public Image skBackgroundImageLeave {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-鼠标下滑状态
        /// </summary>
        public Image skBackgroundImageHover {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-鼠标按下状态
        /// </summary>
        public Image skBackgroundImageDown {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-选中状态下
        /// </summary>
        public Image skBackgroundImageCheck {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-选中状态下 一般状态
        /// </summary>
        public Image skBackgroundImageCheckLeave {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-选中状态下 鼠标下滑状态
        /// </summary>
        public Image skBackgroundImageCheckHover {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景图-选中状态下 鼠标按下状态
        /// </summary>
        public Image skBackgroundImageCheckDown {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 背景色-选中状态下
        /// </summary>
        public Color skBackgroundColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 背景色-鼠标下滑状态
        /// </summary>
        public Color skBackgroundColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 背景色-鼠标按下状态
        /// </summary>
        public Color skBackgroundColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 笔颜色
        /// </summary>
        public Color skIconBorderStrokeColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 笔颜色-鼠标下滑状态
        /// </summary>
        public Color skIconBorderStrokeColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 笔颜色-鼠标按下状态
        /// </summary>
        public Color skIconBorderStrokeColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 笔颜色-选中状态下
        /// </summary>
        public Color skIconBorderStrokeColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 填充颜色
        /// </summary>
        public Color skIconBorderFillColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 填充颜色-鼠标下滑状态
        /// </summary>
        public Color skIconBorderFillColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 填充颜色-鼠标按下状态
        /// </summary>
        public Color skIconBorderFillColorDown {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 填充颜色-选中状态下
        /// </summary>
        public Color skIconBorderFillColorCheck {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 角半径
        /// </summary>
        public skBorderRadius skIconBorderRadius {
            get { return default(skBorderRadius); }
            set { }
        }

        /// <summary>
        /// 显示右边图标
        /// </summary>
        public bool skShowIcon {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 背景图-一般状态，也是所有状态的标准写法
        /// </summary>
        public Image skIcon {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标尺寸
        /// </summary>
        public System.Drawing.Size skIconSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 图标-一般状态
        /// </summary>
        public Image skIconLeave {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-鼠标下滑状态
        /// </summary>
        public Image skIconHover {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-鼠标按下状态
        /// </summary>
        public Image skIconDown {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-选中状态下
        /// </summary>
        public Image skIconCheck {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-选中状态下 一般状态
        /// </summary>
        public Image skIconCheckLeave {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-选中状态下 鼠标下滑状态
        /// </summary>
        public Image skIconCheckHover {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标-选中状态下 鼠标按下状态
        /// </summary>
        public Image skIconCheckDown {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 设置标签图标
        /// </summary>
        public Image skIconReadOnly {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 标签阴影
        /// </summary>
        public Image skIconReadOnlyShadow {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图片阴影
        /// </summary>
        public Image skIconShadow {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 阴影裁剪规则
        /// </summary>
        public string skIconShadowSplit {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图片阴影偏移量
        /// </summary>
        public Point skIconShadowOffset {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 阴影宽度和高度
        /// </summary>
        public System.Drawing.Size skIconShadowSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 图片阴影设置 true:使用IconShadow;false:使用skIcon颜色FF333333和Alphblur算法
        /// </summary>
        public bool skShowIconShadow {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 图片状态
        /// </summary>
        public skImageState skIconState {
            get { return default(skImageState); }
            set { }
        }

        /// <summary>
        /// 图标的位置
        /// </summary>
        public skImageAlignment skIconAlign {
            get { return default(skImageAlignment); }
            set { }
        }

        /// <summary>
        /// 图片偏移量
        /// </summary>
        public Point skIconOffset {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 文本位置偏移量：Align不为Left时做为右边偏移量，Align=Left时做为左边偏移量
        /// </summary>
        public int skIconPlaceText {
            get { return default; }
            set { }
        }


        /// <summary>
        /// Pairs by name with the mMorePlaceText field, which the internal constructor sets to 0
        /// next to mIconPlaceText.
        /// </summary>
        public int skMorePlaceText {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 图标角
        /// </summary>
        public Image skIconCorner {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图标角偏移量
        /// </summary>
        public Point skIconCornerOffset {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 图标角尺寸
        /// </summary>
        public System.Drawing.Size skIconCornerSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 图标角的位置
        /// </summary>
        public skImageAlignment skIconCornerAlign {
            get { return default(skImageAlignment); }
            set { }
        }

        /// <summary>
        /// 是否显示更多图色
        /// </summary>
        public bool skShowIconMore {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 图片
        /// </summary>
        public Image skIconMore {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 图片 展开
        /// </summary>
        public Image skIconMoreExpand {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 尺寸
        /// </summary>
        public System.Drawing.Size skIconMoreSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 图片状态
        /// </summary>
        public skImageState skIconMoreState {
            get { return default(skImageState); }
            set { }
        }

        /// <summary>
        /// 图片的位置
        /// </summary>
        public skImageAlignment skIconMoreAlign {
            get { return default(skImageAlignment); }
            set { }
        }

        /// <summary>
        /// 线段样式
        /// </summary>
        public skLineStyle skIconMoreLineStyle {
            get { return default(skLineStyle); }
            set { }
        }

        /// <summary>
        /// 线段虚线模式
        /// </summary>
        public float[] skIconMoreDashLine {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 线段宽度
        /// </summary>
        public int skIconMoreLineWidth {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 线段颜色
        /// </summary>
        public Color skIconMoreLineColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 线段颜色鼠标滑入
        /// </summary>
        public Color skIconMoreLineColorHover {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 显示删除图标
        /// </summary>
        public bool skShowIconClose {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 删除图标
        /// </summary>
        public Image skIconClose {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 删除图标尺寸
        /// </summary>
        public System.Drawing.Size skIconCloseSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 图片状态
        /// </summary>
        public skImageState skIconCloseState {
            get { return default(skImageState); }
            set { }
        }

        /// <summary>
        /// 提示图标
        /// </summary>
        public Image skIconToolTip {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 提示图标尺寸
        /// </summary>
        public System.Drawing.Size skIconToolTipSize {
            get { return default(Size); }
            set { }
        }

        /// <summary>
        /// 提示图标位置
        /// </summary>
        public int skIconToolTipPlaceText {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 提示
        /// </summary>
        public virtual string skToolTip {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 获取ToolTip
        /// </summary>
        /// <returns>String</returns>
        protected virtual string GetToolTip()
        {
            // default for a string return type is null, so callers of GetToolTip must handle a
            // null result rather than an empty string.
            return default;
        }


        /// <summary>
        /// 获取或设置用ToolTip覆盖GetToolTip
        /// </summary>
        public virtual bool skReplaceToolTip {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 选中时状态栏信息
        /// </summary>
        public string skToolTipCheck {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 提示颜色
        /// </summary>
        public Color skToolTipColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 提示的背景色
        /// </summary>
        public Color skToolTipBackgroundColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 提示字体
        /// </summary>
        public Font skToolTipFont {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 提示位置
        /// </summary>
        public ContentAlignment skToolTipAlign {
            get { return default(ContentAlignment); }
            set { }
        }

        /// <summary>
        /// 是否在按钮上显示提示
        /// </summary>
        public bool skShowToolTipOnButton {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 只有在一般状态下才增加size，最好一般状态下tip size size达到一致
        /// </summary>
        public bool skAdriftIconWhenHover {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示NEW图标
        /// </summary>
        public bool skShowNew {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示小红点
        /// </summary>
        public bool skShowRedDot {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 未读消息数量
        /// </summary>
        public int skBadgeNumber {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 未读消息数量 文本类型
        /// </summary>
        public string skBadgeNumberString {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 红点数量偏移
        /// </summary>
        public Point skBadgeNumberOffset {
            get { return default(Point); }
            set { }
        }

        /// <summary>
        /// 颜色
        /// </summary>
        public Color skBadgeColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 颜色 2中几种状态综合处理
        /// </summary>
        public Color skBadgeColorSelect {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 背景颜色
        /// </summary>
        public Color skBadgeBackgroundColor {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 背景颜色 2中几种状态综合处理
        /// </summary>
        public Color skBadgeBackgroundColorSelect {
            get { return default(Color); }
            set { }
        }

        /// <summary>
        /// 背景角半径
        /// </summary>
        public skBorderRadius skBadgeBackgroundRaduis {
            get { return default(skBorderRadius); }
            set { }
        }

        /// <summary>
        /// 背景图尺寸扩充长度
        /// </summary>
        public int skBadgeBackgroundDiff {
            get { return default; }
            set { }
        }


        /// <summary>
        /// 字体类型
        /// </summary>
        public Font skBadgeFont {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 状态图片
        /// </summary>
        public Image skBadgeImage {
            get { return null; }
            set { }
        }

        /// <summary>
        /// 裁剪规则
        /// </summary>
        public skSplit skBadgeSplit {
            get { return default(skSplit); }
            set { }
        }


        /// <summary>
        /// 只读
        /// </summary>
        public bool skReadOnly {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 文字在图片的垂直居中时 上边是图片 下边是文字
        /// </summary>
        public bool skUpToDownWhenCenter {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 是否图片在左边
        /// </summary>
        public bool skIconBeforeText {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示线当选中时
        /// </summary>
        public bool skShowLineWhenCheck {
            get { return true; }
            set { }
        }

        #region RefreshControl

        /// <summary>
        /// 开始定时
        /// </summary>
        public void TimerStart()
        {
        }


        #endregion
        /// <summary>
        /// Timer_Elapsed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void OnTimerElapsed(object sender, ElapsedEventArgs e)
        {
        }

        /// <summary>
        /// Has the (object, EventArgs) shape of System.EventHandler, so it can be attached to any
        /// Click-style event of an inner control or cell.
        /// </summary>
        void OnInnerClick(System.Object sender, EventArgs e)
        {
        }

        /// <summary>
        /// 设置选择状态
        /// </summary>
        public void SetCheckStatusNoEvent(bool blnChecked)
        {
        }

        /// <summary>
        /// 根据背景图片调整尺寸
        /// </summary>
        protected virtual void AdjustSizeByBackgroudImage()
        {
        }

        /// <summary>
        /// 获取tooltip
        /// </summary>
        /// <returns>String</returns>
        protected virtual string GetTextAndToolTip()
        {
            // Returns null, not an empty string, so code joining this with other text needs a null
            // check.
            return null;
        }

        /// <summary>
        /// 自动调整尺寸
        /// </summary>
        public virtual void AdjustSize()
        {
        }

        /// <summary>
        /// 单击事件
        /// </summary>
        /// <param name="e">EventArgs</param>
        public virtual void OnClick3(EventArgs e)
        {
        }


        /// <summary>
        /// 鼠标移动
        /// </summary>
        /// <param name="e">MouseEventArgs</param>
        public virtual void OnMouseMove(MouseEventArgs e)
        {
        }

        /// <summary>
        /// 鼠标抬起
        /// </summary>
        /// <param name="e">MouseEventArgs</param>
        public virtual void OnMouseUp(MouseEventArgs e)
        {
        }


        /// <summary>
        /// 选择与上次不一样时
        /// </summary>
        /// <param name="raiseClickEvent">触发点击事件</param>
        protected void CheckStatus(bool raiseClickEvent = false)
        {
        }

        /// <summary>
        /// Public and non-virtual, unlike most of the check-related members above, so subclasses
        /// cannot override its accessors.
        /// </summary>
        public bool ClickAsExpand {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 获取背景图片
        /// </summary>
        /// <param name="imgBGState">图片状态</param>
        /// <returns>Image</returns>
        protected virtual Image GetBackgroudImage(ref skImageState imgBGState)
        {
            // imgBGState is passed by ref so the method can hand back both the chosen image and
            // the state it was picked for; the caller's variable is left as it was when no
            // assignment happens.
            return null;
        }

        /// <summary>
        /// 绘背景
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">矩形</param>
        protected virtual void DrawBackground(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }

        /// <summary>
        /// 复制
        /// </summary>
        protected virtual void OnCopyValue()
        {
        }

        /// <summary>
        /// 获取文本颜色
        /// </summary>
        /// <returns></returns>
        protected Color GetTextColor()
        {
            // default(Color) equals Color.Empty, so a caller can test the result with IsEmpty.
            return default(Color);
        }

        /// <summary>
        /// 绘图
        /// </summary>
        /// <param name="g">Graphics</param>
        /// <param name="rectClient">Rectangle</param>
        protected virtual void OnPaint3(Graphics g, System.Drawing.Rectangle rectClient)
        {
        }


        /// <summary>
        /// Virtual and get-only; it is separate from the internal parentNode field declared near
        /// the end of the class, which code in the same assembly can assign directly.
        /// </summary>
        public virtual pdTreeNode Parent {
            get { return null; }
        }

        #region 主要部分

        /// <summary>PDTreeNode</summary>
        /// <param name="treeView">parent pdTreeView</param>
        internal pdTreeNode(pdTreeView treeView)
        {
            // Starts at -1 instead of the field default 0, so a node that has not been given a row
            // position cannot be confused with the node at row index 0.
            RowIndex = -1;

            // The first block of assignments goes through public properties; the m-field
            // assignments that follow set the backing fields directly, so where both appear, as
            // with skBorderWidth = 1 and mBorderWidth = 0 below, the field holds the later direct
            // value when the constructor returns.
            this.skSplit = new skSplit(0, 0, 0, 0);

            // Padding(1) is 1 on each of the four sides; mBorderPadding gets the same Padding(1)
            // again further down.
            skBorderPadding = new Padding(1);
            skBorderWidth = 1;
            skTriangleWidth = 1;
            skTriangleHeight = 1;

            // mBackgroundImageAlign is set to Default a few lines later, after this property
            // write, so that field holds Default once construction ends.
            skBackgroundImageAlign = skImageAlignment.Left;
            skBackgroundImageStretch = true;
            // The text fields here (mToolTip, mText, mTextTip, mToolTipOnButton, mToolTipCheck,
            // mBadgeNumberString) start as empty strings rather than null, so string members can
            // be called on them without a null check for nodes built by this constructor; nodes
            // from the public constructors keep null in each of those they do not set.
            mToolTip = "";
            mChecked = false;
            mCanAction = true;
            // Set to false here, while the m-fields mCanAction, mAutoSize, mShowIcon and
            // mShowToolTipOnButton are the four flags among these assignments that start true.
            mSuperviewReceiveMessage = false;
            mUseHandCursor = false;
            // Color.Empty equals default(Color), so each Color.Empty line in this constructor
            // leaves the field at the value the runtime already gave it.
            mBackgroundColor = Color.Empty;
            mBackgroundImage = null;
            // Leave is the starting mouse and image state used throughout this constructor, for
            // the background image, icon, close icon and more icon alike.
            mBackgroundImageState = skImageState.Leave;
            mBackgroundImageAlign = skImageAlignment.Default;
            // mLastSize starts empty; mLastLocation and mLastLocationInWindow are not assigned
            // here and start at Point.Empty as field defaults.
            mLastSize = Size.Empty;

            // mSplit gets skSplit.Empty, while the skSplit property above was given new skSplit(0,
            // 0, 0, 0); mIconShadowSplit and mBadgeSplit further down use the parameterless and
            // four-argument forms, so the three split fields are set in three different ways.
            mSplit = skSplit.Empty;
            // mAutoSizeByBackgroudImage is not assigned here and stays false, while mAutoSize
            // starts true.
            mAutoSize = true;
            mReadOnly = false;
            mUpToDownWhenCenter = false;
            mIconBeforeText = false;
            mLineBreakMode = skLineBreakMode.None;
            mText = "";
            mTextColor = Color.Empty;
            mTextColorHover = Color.Empty;
            mTextColorDown = Color.Empty;
            mTextColorCheck = Color.Empty;
            mTextColorCheckHover = Color.Empty;
            mTextColorCheckDown = Color.Empty;
            // MiddleCenter must be set explicitly because ContentAlignment has no member with the
            // value 0; the field default would match none of its named members, which is the state
            // nodes from the public constructors are left in.
            mTextAlign = ContentAlignment.MiddleCenter;
            // Border type None together with mBorderWidth 0 below; the colour slots that follow
            // stay empty until set.
            mBorderType = skBorderType.None;
            mBorderStrokeColor = Color.Empty;
            mBorderStrokeColorHover = Color.Empty;
            mBorderStrokeColorDown = Color.Empty;
            mBorderStrokeColorCheck = Color.Empty;
            mBorderFillColor = Color.Empty;
            mBorderFillColorHover = Color.Empty;
            mBorderFillColorDown = Color.Empty;
            mBorderFillColorCheck = Color.Empty;
            mBorderCornerColor = Color.Empty;
            // Built with the one-argument skBorderRadius constructor, whereas mLineRadius below
            // uses the four-argument form with four zeros.
            mBorderRadius = new skBorderRadius(0);
            // Written directly to the field; it matches the skBorderPadding value given through
            // the property earlier.
            mBorderPadding = new Padding(1);
            mBorderWidth = 0;
            // Solid is DashStyle's zero value, so this matches the field default; mBorderDashLine
            // is not assigned here and stays null.
            mBorderDashStyle = DashStyle.Solid;
            // The triangle starts at position None with a width of 16, height of 8 and corner
            // offset of 8; the earlier skTriangleWidth and skTriangleHeight writes of 1 go through
            // the properties and leave these fields as set here.
            mTrianglePosition = skTrianglePosition.None;
            mTriangleWidth = 16;
            mTriangleHeight = 8;
            mTrianglePlacecCorner = 8;
            // mIsLinkLabel starts false and mTextFont null, so text drawing has no font of its own
            // until one is assigned.
            mIsLinkLabel = false;
            mTextFont = null;
            // Mouse tracking starts with the pointer outside (Leave) and no button held;
            // mMousePosition is not assigned and starts at Point.Empty.
            mMouseState = skMouseState.Leave;
            mIsMouseDown = false;
            mLineColor = Color.Empty;
            // Line width and height both start at 1, with no line colour.
            mLineWidth = 1;
            mLineHeight = 1;
            mLineRadius = new skBorderRadius(0, 0, 0, 0);
            mBackgroundImageLeave = null;
            mBackgroundImageHover = null;
            mBackgroundImageDown = null;
            mBackgroundImageCheck = null;
            mBackgroundImageCheckLeave = null;
            mBackgroundImageCheckHover = null;
            mBackgroundImageCheckDown = null;
            mBackgroundColorCheck = Color.Empty;
            mBackgroundColorHover = Color.Empty;
            mBackgroundColorDown = Color.Empty;
            // The icon border radius uses the one-argument skBorderRadius form with 0, like
            // mBorderRadius.
            mIconBorderRadius = new skBorderRadius(0);
            mIconBorderStrokeColor = Color.Empty;
            mIconBorderStrokeColorHover = Color.Empty;
            mIconBorderStrokeColorDown = Color.Empty;
            mIconBorderStrokeColorCheck = Color.Empty;
            mIconBorderFillColor = Color.Empty;
            mIconBorderFillColorHover = Color.Empty;


            mIconBorderFillColorDown = Color.Empty;
            mIconBorderFillColorCheck = Color.Empty;
            // mShowIcon starts true here, but a node built by a public constructor has it false,
            // since those constructors do not run this one.
            mShowIcon = true;
            mIconState = skImageState.Leave;
            // An empty mIconSize with a null mIcon; every per-state icon slot that follows also
            // starts null.
            mIconSize = Size.Empty;
            mIcon = null;
            mIconLeave = null;
            mIconHover = null;
            mIconDown = null;
            mIconCheck = null;
            mIconCheckLeave = null;
            mIconCheckHover = null;
            mIconCheckDown = null;
            mIconReadOnly = null;
            mIconReadOnlyShadow = null;
            // Icon shadow is off by default, with a shadow offset of (0, 2) below and an empty
            // shadow size.
            mShowIconShadow = false;
            mIconShadowSplit = new skSplit();
            mIconShadow = null;
            mIconShadowOffset = new Point(0, 2);
            mIconShadowSize = Size.Empty;
            // The main icon and the icon corner start aligned Left, while the more icon further
            // down starts aligned Right.
            mIconAlign = skImageAlignment.Left;
            mIconOffset = Point.Empty;
            // mIconRect and mTextRect start empty; mIconCloseRect and mIconMoreRect are also reset
            // to Rectangle.Empty further down.
            mIconRect = Rectangle.Empty;
            mTextRect = Rectangle.Empty;
            mIconCorner = null;
            mIconCornerOffset = new Point(0, 0);
            mIconCornerSize = new Size(0, 0);
            mIconCornerAlign = skImageAlignment.Left;
            // Both text offsets start at 0, so text begins with no extra gap next to the icon or
            // the more icon.
            mIconPlaceText = 0;
            mMorePlaceText = 0;
            mChecked = false;
            // mCanCheckedCancel starts false alongside an unchecked state.
            mCanCheckedCancel = false;
            // The close icon starts hidden, with no image, a Leave state, a 0 text offset and an
            // empty size and rectangle.
            mShowIconClose = false;
            mIconClose = null;
            mIconCloseState = skImageState.Leave;
            mIconClosePlaceText = 0;
            mIconCloseSize = Size.Empty;
            mIconCloseMouseState = skMouseState.Leave;
            mIconCloseRect = Rectangle.Empty;
            // The more icon starts hidden and not expanded, with no images, a Leave state and no
            // line style.
            mShowIconMore = false;
            mIconMoreIsExpand = false;
            mIconMoreSize = Size.Empty;
            mIconMore = null;
            mIconMoreExpand = null;
            mIconMoreState = skImageState.Leave;
            mIconMoreMouseState = skMouseState.Leave;
            mIconMoreRect = Rectangle.Empty;
            mIconMoreAlign = skImageAlignment.Right;
            mIconMoreLineStyle = skLineStyle.None;
            mIconMoreDashLine = null;
            mIconMoreLineColor = Color.Empty;
            mIconMoreLineColorHover = Color.Empty;
            // The more-icon line width starts at 1 even though its line style is None and both
            // line colours are empty.
            mIconMoreLineWidth = 1;
            // The tooltip icon starts with no image, an empty size and a 0 offset from the text.
            mIconToolTip = null;
            mIconToolTipSize = Size.Empty;
            mIconToolTipPlaceText = 0;
            mAdriftIconWhenHover = false;
            mTextTip = "";
            mToolTipOnButton = "";
            mToolTipCheck = "";
            mToolTipColor = Color.Empty;
            mToolTipBackgroundColor = Color.Empty;
            mToolTipFont = null;
            // Tooltips start aligned BottomCenter, with mShowToolTipOnButton true and empty
            // colours and no font.
            mToolTipAlign = ContentAlignment.BottomCenter;
            mShowToolTipOnButton = true;
            // Both text nudges for hover and press start at 0, so text does not move between mouse
            // states.
            mTextPlaceTip = 0;
            mTextMouseDownPlace = 0;
            // Text shadow starts off, but its offset is already (1, 1) so turning mShadow on needs
            // only a colour.
            mShadowColor = Color.Empty;
            mShadowOffset = new Point(1, 1);
            mShadow = false;
            mEndEllipsis = false;
            // Badge colours start empty and mBadgeFont null; mBadgeNumber 0 and an empty
            // mBadgeNumberString follow.
            mBadgeColor = Color.Empty;
            mBadgeColorSelect = Color.Empty;
            mBadgeBackgroundColor = Color.Empty;
            mBadgeBackgroundColorSelect = Color.Empty;
            mBadgeFont = null;
            mBadgeNumber = 0;
            mBadgeNumberString = "";
            mBadgeNumberOffset = new Point(0, 0);
            mBadgeImage = null;
            // mBadgeSplit uses the four-argument skSplit form with all zeros, and the badge radius
            // the one-argument skBorderRadius form with 0.
            mBadgeSplit = new skSplit(0, 0, 0, 0);
            mBadgeBackgroundRaduis = new skBorderRadius(0);
            mBadgeBackgroundDiff = 0;
            // The red dot and NEW marker both start hidden with no image.
            mShowRedDot = false;
            mRedDot = null;
            mShowNew = false;
            mImageNew = null;
            // The countdown and interval start at 0; mTimer is not assigned here, so it stays null
            // until something creates it.
            mTimerCountdownNumber = 0;
            mTimerInterval = 0;
            // mUseDefaultIcon is the last field seeded here; fields such as mTextColorDisable,
            // mTextColorCheckDisable, mBackgroundColorShadow, mShowLineWhenCheck and mGroupName
            // are not assigned and keep their field defaults.
            mUseDefaultIcon = false;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        public pdTreeNode()
        {
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="key">string</param>
        /// <param name="text">string</param>
        public pdTreeNode(string key, string text)
        {
            // Does not chain to the internal constructor, so none of its starting values apply:
            // mTextAlign stays 0, mShowIcon stays false, RowIndex stays 0 and the string fields
            // other than mText stay null. mText takes text as given, null included.
            this.mText = text;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="key">string</param>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        public pdTreeNode(string key, string text, Color foreColor)
        {
            this.mText = text;
            // ForeColor is not declared in this class; the assignment goes to the member inherited
            // from the base class chain.
            this.ForeColor = foreColor;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="key">string</param>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        /// <param name="isLabel">IsLabel</param>
        public pdTreeNode(string key, string text, Color foreColor, bool isLabel)
        {
            // The isLabel argument is stored as the read-only flag. The node's text is written
            // to the field directly.
            this.mReadOnly = isLabel;
            this.mText = text;
            // The node's foreground colour is set after the read-only flag and text.
            this.ForeColor = foreColor;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        public pdTreeNode(string text)
        {
            // Sets mText and nothing else, so every other field keeps its field default.
            this.mText = text;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        public pdTreeNode(string text, Color foreColor)
        {
            this.mText = text;
            // With a string and a Color this overload is picked; a string and a bool go to
            // pdTreeNode(string, bool) instead.
            this.ForeColor = foreColor;
        }
        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        /// <param name="isLabel">IsLabel</param>
        public pdTreeNode(string text, Color foreColor, bool isLabel)
        {
            this.mText = text;
            // Field order differs from the keyed overload, but each line writes a separate field,
            // so order does not change the result.
            this.mReadOnly = isLabel;
            this.ForeColor = foreColor;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        /// <param name="isLabel">IsLabel</param>
        /// <param name="showPlusMinus">ShowPlusMinus</param>
        public pdTreeNode(string text, Color foreColor, bool isLabel, bool showPlusMinus)
        {
            this.mText = text;
            this.mReadOnly = isLabel;
            this.ForeColor = foreColor;
            // The showPlusMinus argument is written to the IsLabel property, and the isLabel
            // argument to mReadOnly; the private isLabel field declared near the end is a separate
            // member.
            this.IsLabel = showPlusMinus;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        /// <param name="isLabel">IsLabel</param>
        public pdTreeNode(string text, bool isLabel)
        {
            // The bool here goes to mReadOnly; no foreground colour is set, so ForeColor keeps
            // whatever the base class gives it.
            this.mReadOnly = isLabel;
            this.mText = text;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="text">string</param>
        /// <param name="isLabel">IsLabel</param>
        /// <param name="showPlusMinus">展开收缩</param>
        public pdTreeNode(string text, bool isLabel, bool showPlusMinus)
        {
            this.mReadOnly = isLabel;
            this.mText = text;
            // Same mapping as the colour overloads: showPlusMinus goes to IsLabel and isLabel to
            // mReadOnly.
            this.IsLabel = showPlusMinus;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="key">string</param>
        /// <param name="text">string</param>
        /// <param name="foreColor">ForeColor</param>
        /// <param name="isLabel">IsLabel</param>
        /// <param name="showPlusMinus">ShowPlusMinus</param>
        public pdTreeNode(string key, string text, Color foreColor, bool isLabel, bool showPlusMinus)
        {
            this.mReadOnly = isLabel;
            this.mText = text;
            this.ForeColor = foreColor;
            // The five-argument keyed overload writes the same four members as pdTreeNode(string,
            // Color, bool, bool), in a different order.
            this.IsLabel = showPlusMinus;
        }

        /// <summary>
        /// 是否可处理
        /// </summary>
        /// <returns>判断结果</returns>
        protected virtual bool CheckEnable()
        {
            // Virtual, so a subclass decides the result by overriding; the base version returns
            // true.
            return true;
        }

        /// <summary>
        /// 得到填充
        /// </summary>
        /// <returns>返回的填充</returns>
        protected virtual Padding GetPadding()
        {
            // default(Padding) has all four sides 0, which equals Padding.Empty.
            return default(Padding);
        }

        /// <summary>
        /// 按钮释放资源
        /// </summary>
        /// <param name="disposing"></param>
        protected override void Dispose(bool disposing)
        {
            // Forwards the same disposing flag so the base class cleanup still runs; fields
            // declared here, such as mTimer and the Image slots, are not touched by this override.
            base.Dispose(disposing);
        }


        #endregion


        #region Methods Public

        /// <summary>
        /// 展开节点
        /// </summary>
        public void Expand()
        {
        }

        /// <summary>
        /// 展开所有节点
        /// </summary>
        public void ExpandAll()
        {
        }

        /// <summary>
        /// 折叠节点
        /// </summary>
        public void Collapse()
        {
        }

        /// <summary>
        /// 折叠所有节点
        /// </summary>
        public void CollapseAll()
        {
        }

        /// <summary>
        /// 切换节点
        /// </summary>
        public void Toggle()
        {
        }

        /// <summary>
        /// 移除节点
        /// </summary>
        public void Remove()
        {
        }

        /// <summary>
        /// 判断否可拖动项目并开始拖动
        /// </summary>
        /// <param name="focused">判断节点是否相同</param>
        internal void BeginDrag(ref bool focused)
        {

        }

        /// <summary>
        /// 开始编辑
        /// </summary>
        public void StartEdit()
        {
        }
        #endregion


        #region Methods Observer
        /// <summary>
        /// 编辑区域
        /// </summary>
        private Rectangle GetEditRectangle()
        {
            // default(Rectangle) is the zero rectangle, equal to Rectangle.Empty.
            return default(Rectangle);
        }

        /// <summary>
        /// 结束编辑
        /// </summary>
        private void EndEdit()
        {
        }

        /// <summary>
        /// 重命名
        /// </summary>
        protected void OnRename()
        {
        }

        #endregion


        #region Methods Protected

        /// <summary>
        /// 设置child间的间距
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected virtual void OnPaddingChanged(EventArgs e)
        {
        }

        /// <summary>
        /// 单击事件
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected virtual void OnClick(EventArgs e)
        {
        }

        /// <summary>
        /// 双击事件
        /// </summary>
        /// <param name="e">EventArgs</param>
        public virtual void OnDoubleClick(EventArgs e)
        {
        }

        /// <summary>
        /// 调整大小
        /// </summary>
        /// <param name="e">EventArgs</param>
        protected virtual void OnResize(EventArgs e)
        {
        }

        /// <summary>
        /// 判断一下是不是需要将工具提示置空
        /// </summary>
        /// <param name="focused">需要将工具提示置空</param>
        private bool ShouldClearToolTip(bool focused = false)
        {
            // focused has a default of false, so a call with no argument asks about the unfocused
            // case.
            return true;
        }

        /// <summary>
        /// 文本进行校验
        /// </summary>
        /// <param name="sender">发送者</param>
        /// <param name="e">事件</param>
        private void OnEditTextValidating(object sender, System.ComponentModel.CancelEventArgs e)
        {
        }

        /// <summary>
        /// 开始编辑
        /// </summary>
        /// <param name="sender">发送者</param>
        /// <param name="e">事件</param>
        private void OnEditTextStart(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// 点击事件
        /// </summary>
        /// <param name="node">节点</param>
        /// <param name="button">按钮</param>
        private void OnButtonClicked(pdTreeNode node, pdTreeButton button)
        {
        }

        /// <summary>
        /// 移除节点
        /// </summary>
        /// <param name="sender">发送者</param>
        /// <param name="e">事件</param>
        private void OnRemoveNode(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// 修改字体后刷新界面
        /// </summary>
        /// <param name="sender">发送者</param>
        /// <param name="e">事件</param>
        private void OnFontChanged(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// Takes the caller's StringBuilder and a separator and returns nothing, so any path text
        /// has to be read from the builder after the call; it sits next to the FullPath property
        /// and its fullPath field.
        /// </summary>
        private void AppendPath(System.Text.StringBuilder path, string separator)
        {
        }

        /// <summary>
        /// rowBounds is the whole row rectangle and clipBounds the part that needs repainting;
        /// rowState is a DataGridViewElementStates flag set, and isFirstDisplayedRow and
        /// isLastVisibleRow tell where this row sits among the rows being drawn.
        /// </summary>
        protected override void Paint(Graphics g, Rectangle clipBounds, Rectangle rowBounds, int rowIndex, DataGridViewElementStates rowState, bool isFirstDisplayedRow, bool isLastVisibleRow)
        {
        }
        #endregion

        #region SetCheckStatus()


        /// <summary>
        /// 设置状态
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void SetCheckStatus(bool value)
        {
        }
        #endregion


        #region Property DragX

        /// <summary>
        /// 属性 dragX
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void SetDragX(bool value)
        {
        }
        #endregion



        #region VScrollBar



        /// <summary>
        /// VScrollBar 显示
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void ShowVScrollBar(bool blnShow)
        {
        }
        #endregion


        #region RichTextBox
        /// <summary>
        /// RichTextBox 消息字体属性
        /// </summary>
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
        private void SetItalic(bool blnItalic)
        {
        }
        #endregion

        /// <summary>
        /// Internal, so only code in the same assembly can link one node to another; the private
        /// linkedNode field is declared near the end of the class.
        /// </summary>
        internal pdTreeNode LinkedNode {
            get { return null; }
            set { }
        }

        /// <summary>
        /// DragEventHandler has the (object, DragEventArgs) shape used by the Windows Forms
        /// DragEnter and DragDrop events; the dragEnterHandler field further down has the same
        /// type.
        /// </summary>
        internal DragEventHandler DragEnterHandler {
            get { return null; }
            set { }
        }

        /// <summary>
        /// Same type as DragEnterHandler; the matching private field is dragDropHandler.
        /// </summary>
        internal DragEventHandler DragDropHandler {
            get { return null; }
            set { }
        }

        /// <summary>
        /// A plain EventHandler, unlike the two drag handlers above, so it receives only EventArgs.
        /// </summary>
        internal EventHandler ItemDragHandler {
            get { return null; }
            set { }
        }



        #region 按钮类
        /// <summary>
        /// Public, as is AutoLayoutButtonInternal below; the private buttonsLayouted flag at the
        /// end of the class starts false on every new node.
        /// </summary>
        public void AutoLayoutButton()
        {
        }

        public void AutoLayoutButtonInternal()
        {
        }

        /// <summary>
        /// Both button handlers have the System.EventHandler shape, so they can be attached to a
        /// cell's click event directly.
        /// </summary>
        private void OnBatteryButtonClick(object sender, System.EventArgs e)
        {
        }

        private void OnDisconnectButtonClick(object sender, System.EventArgs e)
        {
        }

        /// <summary>
        /// The T : skCell constraint limits the result to cell types, the same element type as
        /// cellRightList.
        /// </summary>
        private T CreateButton<T>(pdTreeButton button) where T : skCell
        {
            // null is a valid T here because the skCell base-class constraint makes T a reference
            // type.
            return null;
        }
        #endregion

        #region 可见性相关属性（是否应该显示）

        /// <summary>
        /// Virtual, so a subclass can replace it; the protected mSuspendLayout field is declared
        /// separately below.
        /// </summary>
        public virtual bool IsSuspendLayout {
            get { return true; }
            set { }
        }

        /// <summary>
        /// Overrides the base Visible, so a caller holding the node through a base-class reference
        /// reaches these accessors; the int IsVisible field near the top is a separate member.
        /// </summary>
        public override bool Visible {
            get { return true; }
            set { }
        }
        #endregion



        #region 上下级关系相关

        /// <summary>
        /// Browsable(false) hides it from the property grid; it is get-only, while the internal
        /// treeView field can be assigned by code in the same assembly.
        /// </summary>
        [Browsable(false)]
        public pdTreeView TreeView {
            get { return null; }
        }

        /// <summary>
        /// Public and non-virtual; the private customHeight field is declared near the end of the
        /// class.
        /// </summary>
        public int CustomHeight {
            get { return 0; }
            set { }
        }

        /// <summary>
        /// The private nodeDiff field is declared near the end of the class.
        /// </summary>
        public int NodeDiff {
            get { return 0; }
            set { }
        }

        /// <summary>
        /// Written by the constructors that take showPlusMinus; the private isLabel field is
        /// separate.
        /// </summary>
        public bool IsLabel {
            get { return true; }
            set { }
        }

        /// <summary>
        /// 子节点集合
        /// </summary>
        [Browsable(false)]
        [ListBindable(false)]
        public pdTreeNodeCollection ChildNodes {
            // ListBindable(false) tells designers not to offer this collection as a data-binding
            // list; the property is get-only, so the collection object is replaced only through
            // the private childNodes field.
            get { return default; }
        }
        /// <summary>
        /// First child node.
        /// </summary>
        [Browsable(false)]
        public pdTreeNode FirstNode {
            // default for a class type is null, so callers must handle a node with no first child.
            get { return default(pdTreeNode); }
        }

        /// <summary>
        /// Path to the node from the tree view.
        /// </summary>
        [Browsable(false)]
        public string FullPath {
            // The private fullPath field and AppendPath, which takes a separator, are declared
            // nearby.
            get { return default; }
        }

        /// <summary>
        /// Whether node is selected.
        /// </summary>
        [Browsable(false)]
        public bool IsSelected {
            // Get-only for outside callers, while the internal isSelected field can be written by
            // code in the same assembly.
            get { return true; }
        }
        /// <summary>
        /// Whether node is expanded or collapsed.
        /// </summary>
        [Browsable(false)]
        public bool IsExpanded {
            // Settable, unlike IsSelected, and next to the Expand, Collapse and Toggle methods
            // above.
            get { return true; }
            set { }
        }

        #endregion
        #region 树常用的公用属性


        /// <summary>
        /// Node level, where 0 is at root level.
        /// Property is read-only.
        /// </summary>
        public int Level {
            get { return default; }
        }

        /// <summary>
        /// 是否允许重命名
        /// </summary>
        public bool RenameEnable {
            // RenameEnable, like StartEdit and OnRename above, concerns editing the node's name;
            // the private renameEnable field is declared at the end.
            get { return true; }
            set { }
        }

        /// <summary>
        /// 是否能折叠
        /// </summary>
        public bool CanCollapse {
            get { return true; }
            set { }
        }
        #endregion
        #region 按钮图标及相关属性

        /// <summary>
        /// 按钮之间的间隔
        /// </summary>
        public int ButtonDiff {
            // The private buttonDiff field is declared among the button fields at the end of the
            // class.
            get { return default; }
            set { }
        }


        /// <summary>
        ///显示刷新按钮
        /// </summary>
        public bool ShowButtonRefresh {
            // Each ShowButton flag has a btn field with the same suffix at the end of the class:
            // btnRefresh, btnBattery, btnConnecting, btnDisconnect, btnLock, btnSafe, btnOK and
            // btnAdd.
            get { return true; }
            set { }
        }


        /// <summary>
        /// 能源
        /// </summary>
        public bool ShowButtonBattery {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 连接
        /// </summary>
        public bool ShowButtonConnecting {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 断开
        /// </summary>
        public bool ShowButtonDisconnect {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示上锁按钮
        /// </summary>
        public bool ShowButtonLock {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示安全模式按钮
        /// </summary>
        public bool ShowButtonSafe {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示OK按钮
        /// </summary>
        public bool ShowButtonOK {
            get { return true; }
            set { }
        }


        /// <summary>
        /// 显示添加按钮
        /// </summary>
        public bool ShowButtonAdd {
            get { return true; }
            set { }
        }


        #endregion



        #region Events Public

        /// <summary>
        /// 按钮在块内点击时发生
        /// </summary>
        public event EventHandler<pdTreeViewArgs> ButtonClick {
            // Uses EventHandler<pdTreeViewArgs>, as do the expand, collapse, validating and edited
            // events below, while TextChanged and DoubleClick use plain EventHandler.
            add { }
            remove { }
        }

        /// <summary>
        /// 展开前发生
        /// </summary>
        public event EventHandler<pdTreeViewArgs> BeforeExpand {
            // Paired with AfterExpand; BeforeCollapse and AfterCollapse follow the same
            // before-and-after pattern.
            add { }
            remove { }
        }

        /// <summary>
        /// 展开后发生
        /// </summary>
        public event EventHandler<pdTreeViewArgs> AfterExpand {
            add { }
            remove { }
        }

        /// <summary>
        /// 折叠之前触发事件
        /// </summary>
        public event EventHandler<pdTreeViewArgs> BeforeCollapse {
            add { }
            remove { }
        }

        /// <summary>
        /// 折叠之后触发事件
        /// </summary>
        public event EventHandler<pdTreeViewArgs> AfterCollapse {
            add { }
            remove { }
        }

        /// <summary>
        /// Carries pdTreeViewArgs, while the private OnEditTextValidating handler above receives a
        /// CancelEventArgs.
        /// </summary>
        public event EventHandler<pdTreeViewArgs> TextValidating {
            add { }
            remove { }
        }

        /// <summary>
        /// 文本改变事件
        /// </summary>
        public event EventHandler TextChanged {
            add { }
            remove { }
        }

        /// <summary>
        /// 重命名编辑后发生
        /// </summary>
        public event EventHandler<pdTreeViewArgs> AfterEdited {
            add { }
            remove { }
        }


        /// <summary>
        /// 双击事件
        /// </summary>
        public event EventHandler DoubleClick {
            add { }
            remove { }
        }
        #endregion



        #region Events Observer
        /// <summary>
        /// One delegate field per event declared above, named after it, such as clickEvent for
        /// Click and doubleClickEvent for DoubleClick; none is assigned by any constructor, so each
        /// starts null.
        /// </summary>
        private System.EventHandler clickEvent;
        private System.EventHandler itemDragEvent;
        private System.EventHandler checkedChangedEvent;
        private System.EventHandler moreClickEvent;
        private System.EventHandler closeClickEvent;
        private System.EventHandler<pdTreeViewArgs> buttonClickEvent;
        private System.EventHandler<pdTreeViewArgs> beforeExpandEvent;
        private System.EventHandler<pdTreeViewArgs> afterExpandEvent;
        private System.EventHandler<pdTreeViewArgs> beforeCollapseEvent;
        private System.EventHandler<pdTreeViewArgs> afterCollapseEvent;
        private System.EventHandler<pdTreeViewArgs> textValidatingEvent;
        private System.EventHandler textChangedEvent;
        private System.EventHandler<pdTreeViewArgs> afterEditedEvent;
        private System.EventHandler doubleClickEvent;
        /// <summary>
        /// These three match the internal DragEnterHandler, DragDropHandler and ItemDragHandler
        /// properties by name and type.
        /// </summary>
        private System.Windows.Forms.DragEventHandler dragEnterHandler;
        private System.Windows.Forms.DragEventHandler dragDropHandler;
        private System.EventHandler itemDragHandler;
        #endregion


        #region Fields Private
        /// <summary>
        /// Public fields rather than properties; because Padding is a struct, a write such as
        /// node.Padding.Left = 3 changes the stored value in place, which a property would not
        /// allow.
        /// </summary>
        public Padding Padding;
        public Padding Margin;
        /// <summary>
        /// Starts as an empty string in the internal constructor and null otherwise;
        /// mReplaceToolTip and mHasShowToolTip are not assigned there and start false.
        /// </summary>
        protected string mToolTip;
        protected bool mReplaceToolTip;
        protected bool mHasShowToolTip;
        /// <summary>
        /// Starts at Leave in the internal constructor, which is also where mIsMouseDown is set
        /// false.
        /// </summary>
        protected skMouseState mMouseState;
        protected bool mIsMouseDown;
        protected Point mMousePosition;
        /// <summary>
        /// Caret fields are not assigned by any constructor, so the caret starts hidden with a zero
        /// size at Point.Empty.
        /// </summary>
        protected bool mShowCaret;
        protected Size mCaretSize;
        protected Point mCaretLocation;
        protected bool mCanAction;
        protected bool mSuperviewReceiveMessage;
        protected bool mUseHandCursor;
        protected Color mBackgroundColor;
        protected Color mBackgroundColorShadow;
        protected Size mLastSize;
        protected Point mLastLocation;
        protected Point mLastLocationInWindow;
        protected Image mBackgroundImage;
        /// <summary>
        /// Starts at Leave, with the image alignment field set to Default and stretch left false.
        /// </summary>
        protected skImageState mBackgroundImageState;
        protected skImageAlignment mBackgroundImageAlign;
        protected bool mBackgroundImageStretch;
        protected skSplit mSplit;
        protected bool mAutoSizeByBackgroudImage;
        protected bool mAutoSize;
        protected skLineBreakMode mLineBreakMode;
        protected bool mSuspendLayout;
        /// <summary>
        /// Private fields named after the skTag, skDescription, skTagEx, skViewTypes and
        /// skViewParas properties above; no constructor assigns them, so all start null.
        /// </summary>
        private object tag;
        private string description;
        private object tagEx;
        private Type[] viewTypes;
        private object viewParas;
        /// <summary>
        /// No constructor here assigns it, so it is false on every new node.
        /// </summary>
        public bool Enabled;
        protected skBorderType mBorderType;
        protected Color mBorderStrokeColor;
        protected Color mBorderStrokeColorHover;
        protected Color mBorderStrokeColorDown;
        protected Color mBorderStrokeColorCheck;
        protected Color mBorderFillColor;
        protected Color mBorderFillColorHover;
        protected Color mBorderFillColorDown;
        protected Color mBorderFillColorCheck;
        protected Color mBorderCornerColor;
        protected skBorderRadius mBorderRadius;
        protected int mBorderWidth;
        protected Padding mBorderPadding;
        protected float[] mBorderDashLine;
        protected DashStyle mBorderDashStyle;
        protected skTrianglePosition mTrianglePosition;
        protected int mTriangleWidth;
        protected int mTriangleHeight;
        protected int mTrianglePlacecCorner;
        protected string mGroupName;
        protected skButtonStyle mButtonStyle;
        /// <summary>
        /// The check and radio images are not assigned by any constructor and start null.
        /// </summary>
        protected Image mSystemCheck;
        protected Image mSystemUncheck;
        protected Image mRadioCheck;
        protected Image mRadioUncheck;
        protected Image mRadioUncheckHover;
        /// <summary>
        /// Written by the internal constructor as false and by each public constructor that takes
        /// isLabel.
        /// </summary>
        protected bool mReadOnly;
        protected bool mUpToDownWhenCenter;
        protected bool mIconBeforeText;
        protected bool mShowLineWhenCheck;
        /// <summary>
        /// Written by every public constructor that takes text, and set to an empty string by the
        /// internal one; the parameterless constructor leaves it null.
        /// </summary>
        protected string mText;
        protected Color mTextColor;
        protected Color mTextColorHover;
        protected Color mTextColorDown;
        /// <summary>
        /// Not assigned by any constructor; as a Color field it starts equal to Color.Empty, like
        /// mTextColorCheckDisable.
        /// </summary>
        protected Color mTextColorDisable;
        protected Color mTextColorCheck;
        protected Color mTextColorCheckHover;
        protected Color mTextColorCheckDown;
        protected Color mTextColorCheckDisable;
        protected Font mTextFont;
        protected ContentAlignment mTextAlign;
        protected bool mIsLinkLabel;
        protected Color mLineColor;
        protected int mLineWidth;
        protected int mLineHeight;
        protected skBorderRadius mLineRadius;
        protected Image mBackgroundImageLeave;
        protected Image mBackgroundImageHover;
        protected Image mBackgroundImageDown;
        protected Image mBackgroundImageCheck;
        protected Image mBackgroundImageCheckLeave;
        protected Image mBackgroundImageCheckHover;
        protected Image mBackgroundImageCheckDown;
        protected Color mBackgroundColorCheck;
        protected Color mBackgroundColorHover;
        protected Color mBackgroundColorDown;
        protected skBorderRadius mIconBorderRadius;
        protected Color mIconBorderStrokeColor;
        protected Color mIconBorderStrokeColorHover;
        protected Color mIconBorderStrokeColorDown;
        protected Color mIconBorderStrokeColorCheck;
        protected Color mIconBorderFillColor;
        protected Color mIconBorderFillColorHover;
        protected Color mIconBorderFillColorDown;
        protected Color mIconBorderFillColorCheck;
        protected bool mShowIcon;
        protected skImageState mIconState;
        protected Size mIconSize;
        protected Image mIcon;
        protected Image mIconLeave;
        protected Image mIconHover;
        protected Image mIconDown;
        protected Image mIconCheck;
        protected Image mIconCheckLeave;
        protected Image mIconCheckHover;
        protected Image mIconCheckDown;
        protected Image mIconReadOnly;
        protected Image mIconReadOnlyShadow;
        protected bool mShowIconShadow;
        protected skSplit mIconShadowSplit;
        protected Image mIconShadow;
        protected Point mIconShadowOffset;
        protected Size mIconShadowSize;
        protected skImageAlignment mIconAlign;
        protected Point mIconOffset;
        /// <summary>
        /// Rectangles for the icon and text, both reset to Rectangle.Empty by the internal
        /// constructor.
        /// </summary>
        protected Rectangle mIconRect;
        protected Rectangle mTextRect;
        protected Image mIconCorner;
        protected Point mIconCornerOffset;
        protected Size mIconCornerSize;
        protected skImageAlignment mIconCornerAlign;
        protected int mIconPlaceText;
        protected int mMorePlaceText;
        protected bool mCanCheckedCancel;
        protected bool mShowIconClose;
        protected Image mIconClose;
        protected skImageState mIconCloseState;
        protected int mIconClosePlaceText;
        protected Size mIconCloseSize;
        protected skMouseState mIconCloseMouseState;
        protected Rectangle mIconCloseRect;
        protected bool mShowIconMore;
        protected bool mIconMoreIsExpand;
        protected Size mIconMoreSize;
        protected Image mIconMore;
        protected Image mIconMoreExpand;
        protected skImageState mIconMoreState;
        protected skMouseState mIconMoreMouseState;
        protected Rectangle mIconMoreRect;
        protected skImageAlignment mIconMoreAlign;
        protected skLineStyle mIconMoreLineStyle;
        protected float[] mIconMoreDashLine;
        protected Color mIconMoreLineColor;
        protected Color mIconMoreLineColorHover;
        protected int mIconMoreLineWidth;
        protected Image mIconToolTip;
        protected Size mIconToolTipSize;
        protected int mIconToolTipPlaceText;
        protected bool mAdriftIconWhenHover;
        /// <summary>
        /// Set to an empty string by the internal constructor, as are mToolTipOnButton and
        /// mToolTipCheck.
        /// </summary>
        protected string mTextTip;
        protected string mToolTipOnButton;
        protected string mToolTipCheck;
        protected Color mToolTipColor;
        protected Color mToolTipBackgroundColor;
        protected Font mToolTipFont;
        protected ContentAlignment mToolTipAlign;
        protected bool mShowToolTipOnButton;
        protected int mTextPlaceTip;
        protected int mTextMouseDownPlace;
        protected Color mShadowColor;
        protected Point mShadowOffset;
        protected bool mShadow;
        protected bool mEndEllipsis;
        protected Color mBadgeColor;
        protected Color mBadgeColorSelect;
        protected Color mBadgeBackgroundColor;
        protected Color mBadgeBackgroundColorSelect;
        protected Font mBadgeFont;
        protected int mBadgeNumber;
        protected string mBadgeNumberString;
        protected Point mBadgeNumberOffset;
        protected Image mBadgeImage;
        protected skSplit mBadgeSplit;
        protected skBorderRadius mBadgeBackgroundRaduis;
        protected int mBadgeBackgroundDiff;
        protected bool mShowRedDot;
        protected Image mRedDot;
        protected bool mShowNew;
        protected Image mImageNew;
        /// <summary>
        /// Both countdown values start at 0 in the internal constructor.
        /// </summary>
        protected int mTimerCountdownNumber;
        protected int mTimerInterval;
        /// <summary>
        /// Timer here is System.Timers.Timer through the alias in the using list, needed because
        /// System.Windows.Forms also has a Timer; its Elapsed handlers, such as OnTimerElapsed, run
        /// on a thread-pool thread unless SynchronizingObject is set.
        /// </summary>
        protected Timer mTimer;
        /// <summary>
        /// Private field named after the skTextTemp property; no constructor assigns it.
        /// </summary>
        private string textTemp;

        private skButtonType buttonType;
        protected bool mUseDefaultIcon;

        private bool theSameWidthOfTextAndIcon;

        /// <summary>
        /// Internal, so code in the same assembly can set the owning view; the internal
        /// constructor's treeView argument has the same name.
        /// </summary>
        internal pdTreeView treeView;

        /// <summary>
        /// Internal parent link, separate from the virtual Parent property; no constructor assigns
        /// it, so every new node starts with null here.
        /// </summary>
        internal pdTreeNode parentNode;

        /// <summary>
        /// Not created by any constructor, so it starts null.
        /// </summary>
        private pdTreeNodeCollection childNodes;

        private int level;
        /// <summary>
        /// Not created by any constructor; it sits with the editing fields, next to StartEdit and
        /// EndEdit.
        /// </summary>
        private skTextBox editTextBox;
        private bool isExpanded;
        private bool isLabel;
        private bool renameEnable;
        /// <summary>
        /// Internal and writable from the same assembly, while the public IsSelected has only a
        /// getter.
        /// </summary>
        internal bool isSelected;
        private bool canCollapse;
        private int nodeDiff;
        private int customHeight;
        private pdTreeNode linkedNode;
        private string fullPath;

        #endregion


        #region 其他冗余无用代码

        /// <summary>
        /// The button cells use three cell types: picture boxes for refresh and connecting, a
        /// battery bar for battery, and bordered cells for disconnect, lock, safe, OK and add.
        /// </summary>
        public skCellPictureBox btnRefresh;

        public skCellBatteryBar btnBattery;

        public skCellPictureBox btnConnecting;

        public skCellBorder btnDisconnect;

        public skCellBorder btnLock;

        public skCellBorder btnSafe;

        public skCellBorder btnOK;

        public skCellBorder btnAdd;

        private int buttonDiff;

        /// <summary>
        /// Not created by any constructor, so it starts null.
        /// </summary>
        private List<skCell> cellRightList;

        /// <summary>
        /// Starts false on every node, as no constructor assigns it.
        /// </summary>
        private bool buttonsLayouted;
        #endregion
    }
}
