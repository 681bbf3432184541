/*
 * Label control on skControlBorder that draws a text with per-state colours and keeps a dictionary
 * of special text items, keyed by their text, that can be hovered, pressed and clicked. Setters
 * store their value and, once the handle exists, call AutoLayout and then AutoRefreshUI.
 * AutoLayout measures the text into mWidth and mHeight when auto width or height is on, then calls
 * AdjustSize and LayoutSpecial. OnPaint draws the plain text inside the measured or actual size
 * minus margins. Mouse handlers hit-test the items' Region rectangles, set State to 1 for the
 * hovered item and 2 for the pressed one, and raise ItemClick when the press and release land on
 * the same item. FindText and SortIndex locate keys in a string in ascending order, and the static
 * FormatText overloads build an skContentFormat through AntSocket.AddText.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using System.Collections.Generic;

namespace quameVik.CoreModule
{
	/// <summary>
	/// 文本控件
	/// </summary>
	public partial class skLabel : skControlBorder
	{
		/// <summary>
		/// 文本
		/// </summary>
		protected string mText = "";
		/// <summary>
		/// 字体颜色
		/// </summary>
		protected Color mTextColor = Color.Black;
		/// <summary>
		/// 悬浮颜色
		/// </summary>
		protected Color mTextColorHover = Color.Black;
		/// <summary>
		/// 按下颜色
		/// </summary>
		protected Color mTextColorDown = Color.Black;
		/// <summary>
		/// 禁用颜色
		/// </summary>
		protected Color mTextColorDisable = Color.Black;
		/// <summary>
		/// 选中颜色
		/// </summary>
		protected Color mTextColorCheck = Color.Black;
		/// <summary>
		/// 选中悬浮颜色
		/// </summary>
		protected Color mTextColorCheckHover = Color.Black;
		/// <summary>
		/// 选中按下颜色
		/// </summary>
		protected Color mTextColorCheckDown = Color.Black;
		/// <summary>
		/// 选中禁用颜色
		/// </summary>
		protected Color mTextColorCheckDisable = Color.Black;
		/// <summary>
		/// 多行行间距
		/// </summary>
		protected int mRowDiff;
		/// <summary>
		/// 自动高度
		/// </summary>
		protected bool mAutoHeight;
		/// <summary>
		/// 字体
		/// </summary>
		protected Font mTextFont;
		/// <summary>
		/// 粗体颜色
		/// </summary>
		protected Color mTextBoldColor = Color.Black;
		/// <summary>
		/// 斜体颜色
		/// </summary>
		protected Color mTextItalicColor = Color.Black;
		/// <summary>
		/// 粗斜体颜色
		/// </summary>
		protected Color mTextItalicBoldColor = Color.Black;
		/// <summary>
		/// 超链接颜色
		/// </summary>
		protected Color mTextLinkColor = Color.Black;
		/// <summary>
		/// 文本对齐
		/// </summary>
		protected ContentAlignment mTextAlign;
		/// <summary>
		/// 特殊文本集合
		/// </summary>
		protected Dictionary<string, skItemInfo> mDictSpecial = new Dictionary<string, skItemInfo>();
		/// <summary>
		/// 鼠标按下特殊文本
		/// </summary>
		protected skItemInfo mMouseDownItem;
		/// <summary>
		/// 行间距
		/// </summary>
		protected int mLineSpace;
		/// <summary>
		/// 最大显示行数
		/// </summary>
		protected int mShowLineCount;
		/// <summary>
		/// 自动宽度
		/// </summary>
		protected bool mAutoWidth;
		/// <summary>
		/// 自动换行
		/// </summary>
		protected bool mWordWrapping;

		/// <summary>
		/// 特殊文本点击事件
		/// </summary>
		public event EventHandler<skItemInfo> ItemClick;
		
		/// <summary>
		/// 初始化
		/// </summary>
		public skLabel()
		{
		
		}
		
		/// <summary>
		/// 特殊文本集合
		/// </summary>
		public Dictionary<string, skItemInfo> DictSpecial
		{
			// Returns the live dictionary, not a copy; items added or removed through it do not
			// trigger AutoLayout or a repaint.
			get
			{
				return mDictSpecial;
			}
		}
		
		/// <summary>
		/// 文本
		/// </summary>
		public string skText
		{
			get
			{
				return mText;
			}
			set
			{
				// The text changes the measured size, so layout runs before the repaint request.
				mText = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 文本对齐
		/// </summary>
		public ContentAlignment skTextAlign
		{
			get
			{
				return mTextAlign;
			}
			set
			{
				mTextAlign = value;
				if (IsHandleCreated)
				{
					// Alignment does not change the size, so only a repaint is requested.
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 字体颜色
		/// </summary>
		public Color skTextColor
		{
			get
			{
				return mTextColor;
			}
			set
			{
				mTextColor = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 选中颜色
		/// </summary>
		public Color skTextColorCheck
		{
			get
			{
				return mTextColorCheck;
			}
			set
			{
				mTextColorCheck = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 悬浮颜色
		/// </summary>
		public Color skTextColorHover
		{
			get
			{
				return mTextColorHover;
			}
			set
			{
				// The hover and pressed colours are stored without a repaint; they show the next
				// time the control redraws.
				mTextColorHover = value;
			}
		}
		
		/// <summary>
		/// 按下颜色
		/// </summary>
		public Color skTextColorDown
		{
			get
			{
				return mTextColorDown;
			}
			set
			{
				mTextColorDown = value;
			}
		}
		
		/// <summary>
		/// 禁用颜色
		/// </summary>
		public Color skTextColorDisable
		{
			get
			{
				return mTextColorDisable;
			}
			set
			{
				mTextColorDisable = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 选中悬浮颜色
		/// </summary>
		public Color skTextColorCheckHover
		{
			get
			{
				return mTextColorCheckHover;
			}
			set
			{
				mTextColorCheckHover = value;
			}
		}
		
		/// <summary>
		/// 选中按下颜色
		/// </summary>
		public Color skTextColorCheckDown
		{
			get
			{
				return mTextColorCheckDown;
			}
			set
			{
				mTextColorCheckDown = value;
			}
		}
		
		/// <summary>
		/// 选中禁用颜色
		/// </summary>
		public Color skTextColorCheckDisable
		{
			get
			{
				return mTextColorCheckDisable;
			}
			set
			{
				mTextColorCheckDisable = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 字体
		/// </summary>
		public Font skTextFont
		{
			get
			{
				return mTextFont;
			}
			set
			{
				mTextFont = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 粗体颜色
		/// </summary>
		public Color skTextBoldColor
		{
			get
			{
				return mTextBoldColor;
			}
			set
			{
				mTextBoldColor = value;
			}
		}
		
		/// <summary>
		/// 斜体颜色
		/// </summary>
		public Color skTextItalicColor
		{
			get
			{
				return mTextItalicColor;
			}
			set
			{
				mTextItalicColor = value;
			}
		}
		
		/// <summary>
		/// 粗斜体颜色
		/// </summary>
		public Color skTextItalicBoldColor
		{
			get
			{
				return mTextItalicBoldColor;
			}
			set
			{
				mTextItalicBoldColor = value;
			}
		}
		
		/// <summary>
		/// 超链接颜色
		/// </summary>
		public Color skTextLinkColor
		{
			get
			{
				return mTextLinkColor;
			}
			set
			{
				mTextLinkColor = value;
			}
		}
		
		/// <summary>
		/// 多行行间距
		/// </summary>
		public int skRowDiff
		{
			get
			{
				return mRowDiff;
			}
			set
			{
				mRowDiff = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 自适应高度
		/// </summary>
		public bool skAutoHeight
		{
			get
			{
				return mAutoHeight;
			}
			set
			{
				mAutoHeight = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 行间距
		/// </summary>
		public int skLineSpace
		{
			get
			{
				return mLineSpace;
			}
			set
			{
				mLineSpace = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 最大显示行数
		/// </summary>
		public int skShowLineCount
		{
			get
			{
				return mShowLineCount;
			}
			set
			{
				mShowLineCount = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}

		/// <summary>
		/// 自适应宽度
		/// </summary>
		public bool skAutoWidth
		{
			get
			{
				return mAutoWidth;
			}
			set
			{
				mAutoWidth = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 自动换行
		/// </summary>
		public bool skWordWrapping
		{
			get
			{
				return mWordWrapping;
			}
			set
			{
				mWordWrapping = value;
				if (IsHandleCreated)
				{
					AutoLayout();
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 查找特殊文本
		/// </summary>
		protected virtual Dictionary<int, string> FindText(string strText)
		{
			// Maps each start index in strText to the key found there. The search resumes one past
			// the previous hit, so overlapping and repeated matches are all found; for example,
			// key "aa" in "aaa" gives indices 0 and 1.
			Dictionary<int, string> dict = new Dictionary<int, string>();
			foreach (string item in mDictSpecial.Keys)
			{
				int i = -1;
				while ((i = strText.IndexOf(item, i + 1)) >= 0)
				{
					// When two keys start at the same index, for example when one key is a prefix
					// of another, the longer key is kept.
					if (!dict.ContainsKey(i) || dict[i].Length < item.Length)
					{
						dict[i] = item;
					}
				}
			}
			return dict;
		}
		
		/// <summary>
		/// 文本位置排序
		/// </summary>
		protected virtual List<int> SortIndex(Dictionary<int, string> dict)
		{
			// Returns the match indices in ascending order using a simple exchange sort; for
			// example, keys {7, 2, 5} give [2, 5, 7]. Duplicates cannot occur because the indices
			// come from dictionary keys.
			List<int> list = new List<int>();
			foreach (int num in dict.Keys)
			{
				list.Add(num);
			}
			int temp;
			for (int i = 0; i < list.Count; i++)
			{
				for (int j = i + 1; j < list.Count; j++)
				{
					if (list[i] > list[j])
					{
						temp = list[i];
						list[i] = list[j];
						list[j] = temp;
					}
				}
			}
			return list;
		}
		
		/// <summary>
		/// 获取特殊文本
		/// </summary>
		public skItemInfo GetItemFirst(string strKey)
		{
			skItemInfo itemInfo;
			// Returns null when no item is stored under strKey.
			if (mDictSpecial.TryGetValue(strKey, out itemInfo))
			{
				return itemInfo;
			}
			return null;
		}
		
		/// <summary>
		/// 获取特殊文本
		/// </summary>
		public List<skItemInfo> GetItemList(string strKey)
		{
			// The list has at most one element because dictionary keys are unique, and a fresh
			// list is built on every call, so callers may modify it.
			if (mDictSpecial.ContainsKey(strKey))
			{
				return new List<skItemInfo>
				{
		            mDictSpecial[strKey]
				};
			}
			return new List<skItemInfo>();
		}
		
		/// <summary>
		/// 添加文本
		/// </summary>
		public virtual void SetText(string strText, string strKey = "")
		{
			// An unchanged text returns at once, so the key removal and the relayout below are
			// skipped as well.
			if (mText == strText) return;

			mText = strText;
			
			// RemoveSpecial already runs AutoLayout and AutoRefreshUI, so when a key is removed
			// the layout and repaint run twice.
			if (mDictSpecial.ContainsKey(strKey))
			{
				RemoveSpecial(mDictSpecial[strKey]);
			}
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 添加文本
		/// </summary>
		public virtual void SetText(string strText, List<string> listKey)
		{
			if (mText == strText) return;

			mText = strText;
			
			// Each listed key is removed in turn, and each removal lays out and repaints before
			// the final pass below.
			if (listKey.Count > 0)
			{
				foreach (string key in listKey)
				{
					if (mDictSpecial.ContainsKey(key))
					{
						RemoveSpecial(mDictSpecial[key]);
					}
                }
			}
            AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 添加文本
		/// </summary>
		public static skContentFormat FormatText(string strText, string strKey = "")
		{
			return AntSocket.AddText(strText, strKey, true, false, false, false);
		}
		
		/// <summary>
		/// 添加文本
		/// </summary>
		public static skContentFormat FormatText(string strText, List<string> listKey)
		{
			// Builds one format over the whole text and adds, for each key, the item
			// AntSocket.AddText produced under that key; a key missing from DictItems makes the
			// indexer throw KeyNotFoundException.
			skContentFormat contentFormat = new skContentFormat(strText);
			foreach (string key in listKey)
			{
				skItemInfo item = AntSocket.AddText(strText, key, true, false, false, false).DictItems[key];
				contentFormat.AddItem(item);
			}
			return contentFormat;
		}
		
		/// <summary>
		/// 添加特殊文本
		/// </summary>
		public virtual void AddSpecial(skItemInfo item)
        {
            // The key, the text and the draw font are required; an item lacking any of them is
            // rejected before anything is stored.
            if (string.IsNullOrEmpty(item.Key) || item.DrawFont == null || string.IsNullOrEmpty(item.Text))
			{
				throw new Exception("特殊文本缺少关键信息！");
			}
			// An icon with no explicit draw size defaults to the image's own size.
			if (item.Icon != null && item.DrawImageSize == Size.Empty)
			{
				item.DrawImageSize = item.Icon.Size;
			}
			// Indexer assignment replaces any item already stored under the same Key instead of
			// throwing.
			mDictSpecial[item.Key] = item;
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 添加特殊文本
		/// </summary>
		public virtual void AddSpecial(string strText, Font textFont, Color textColor, string linkUrl = "", bool blnRefresh = true, ContentAlignment textAlign = ContentAlignment.MiddleLeft)
		{
			// The key is the text itself, so adding the same text twice replaces the first item.
			// This overload performs none of the checks done by AddSpecial(skItemInfo).
			skItemInfo item = new skItemInfo
			{
				Key = strText,
				Value = linkUrl,
				Text = strText,
				DrawFont = textFont,
				TextColor = textColor,
				TextColorChecked = textColor,
				TextColorChecking = textColor,
				BackColor = Color.Transparent,
				BackColorChecked = Color.Transparent,
				BackColorChecking = Color.Transparent,
				Type = 0,
				AlignText = textAlign
			};
			mDictSpecial[strText] = item;
			// Passing false lets callers add many items and lay out once at the end.
			if (blnRefresh)
			{
				AutoLayout();
				AutoRefreshUI();
			}
		}

		/// <summary>
		/// 添加图标特殊文本
		/// </summary>
		public virtual void AddSpecialIcon(string strText, Image img, Size imgSize)
		{
			// Like the text overload, the text is the key. All text and back colours are
			// transparent, and imgSize is used as given, with no default from the image.
			skItemInfo item = new skItemInfo
			{
				Key = strText,
				Value = "",
				Text = strText,
				DrawFont = new Font("微软雅黑", 12f),
				TextColor = Color.Transparent,
				TextColorChecked = Color.Transparent,
				TextColorChecking = Color.Transparent,
				BackColor = Color.Transparent,
				BackColorChecked = Color.Transparent,
				BackColorChecking = Color.Transparent,
				Type = 4,
				Icon = img,
				DrawImageSize = imgSize
			};
			mDictSpecial[strText] = item;
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 移除特殊文本
		/// </summary>
		public virtual void RemoveSpecial(skItemInfo item)
		{
			// Only an item actually stored in the dictionary is removed; ContainsValue scans every
			// value.
			if (mDictSpecial.ContainsValue(item))
			{
				mDictSpecial.Remove(item.Key);
				AutoLayout();
				AutoRefreshUI();
			}
		}
		
		/// <summary>
		/// 清空特殊文本
		/// </summary>
		public virtual void ClearSpecial()
		{
			mDictSpecial.Clear();
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 刷新特殊文本字体信息
		/// </summary>
		public virtual void UpdateSpecalFont(Font font)
		{
			// Only items whose font family name matches mTextFont are switched, so mTextFont must
			// be set before calling, since its Name is read.
			foreach (skItemInfo item in mDictSpecial.Values)
			{
				if (item.DrawFont.Name == mTextFont.Name)
				{
					item.DrawFont = font;
				}
			}
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 刷新特殊文本图标大小
		/// </summary>
		public virtual void UpdateSpecalIconSize(Size iconSize)
		{
			// Items without an icon keep their current draw size.
			foreach (skItemInfo item in mDictSpecial.Values)
			{
				if (item.Icon != null)
				{
					item.DrawImageSize = iconSize;
				}
			}
			AutoLayout();
			AutoRefreshUI();
		}
		
		/// <summary>
		/// 获取文本颜色
		/// </summary>
		protected Color GetTextColor()
		{
            return base.GetColor();
		}
		
		/// <summary>
		/// 重绘事件
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			// With auto sizing on, the measured mWidth and mHeight are used instead of the
			// control's current size.
			float width = mAutoWidth ? mWidth : base.Width;
			float height = mAutoHeight ? mHeight : base.Height;
			// Margins are removed from the drawing area, and Size.Truncate drops fractions; for
			// example, 120.7 by 30.2 becomes 120 by 30.
			SizeF constraintSize = new SizeF(width - mMarginHorizontal, height - mMarginVertical);
			Color color = GetTextColor();
			// Word breaking applies only when wrapping is on; otherwise the text is kept on one
			// line and clipped to the box.
			TextFormatFlags flags = mWordWrapping ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine;
			TextRenderer.DrawText(e.Graphics, mText, mTextFont ?? Font, new Rectangle(Point.Empty, Size.Truncate(constraintSize)), color, flags);
		}
		
		/// <summary>
		/// 自动刷新布局
		/// </summary>
		public virtual void AutoLayout(Graphics g = null)
		{
			// Measurement runs only when auto width or auto height is on; otherwise mWidth and
			// mHeight keep their values.
			if (mAutoWidth || mAutoHeight)
			{
				Font font = mTextFont ?? Font;
				TextFormatFlags flags = mWordWrapping ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine;
				if (mAutoWidth)
				{
					// Measures against an unbounded box to get the text's natural size; for
					// example, text 57 px wide with a horizontal margin of 10 gives mWidth 67.
					Size textSize = TextRenderer.MeasureText(mText, font, new Size(int.MaxValue, int.MaxValue), flags);
					mWidth = textSize.Width;
					mHeight = textSize.Height;
					// Empty text measures zero height, so the height of "H" keeps the label one
					// line tall.
					if (mHeight <= 0f)
					{
						mHeight = font.GetSize("H").Height;
					}
					mWidth += mMarginHorizontal;
				}
				else
				{
					// With the width fixed, measuring within mWidth minus the margin, clamped at
					// 0, lets the height grow with wrapped lines; for example, mWidth 100 and
					// margin 10 measure within 90 px.
					Size textSize = TextRenderer.MeasureText(mText, font, new Size(Math.Max(0, (int)(mWidth - mMarginHorizontal)), int.MaxValue), flags);
					mHeight = textSize.Height;
					if (mHeight <= 0f)
					{
						mHeight = font.GetSize("H").Height;
					}
				}
				// The vertical margin is added in both branches, after the empty-text fallback.
				mHeight += mMarginVertical;
			}
			// Size adjustment and special-item layout run even when neither auto flag is set.
			AdjustSize();
			LayoutSpecial();
		}
		
		/// <summary>
		/// 适应大小
		/// </summary>
		public override void AdjustSize()
		{
			base.AdjustSize();
		}
		
		/// <summary>
		/// 获取鼠标位置下的特殊文本
		/// </summary>
		private skItemInfo GetItemInfo(Point mP)
		{
			// Among items whose Region contains the point, the first found is taken and then
			// replaced only by an item whose left edge is strictly closer to the pointer. For
			// example, at X = 50, an item starting at 10 (distance 40) loses to one starting at 45
			// (distance 5).
			int foundIndex = -1;
			int offset = 20;
			skItemInfo itemInfo = null;
			foreach (KeyValuePair<string, skItemInfo> item in mDictSpecial)
			{
				if (item.Value.Region.Contains(mP.X, mP.Y))
				{
					int distance = Math.Abs(mP.X - item.Value.Region.X);
					if (foundIndex < 0 || distance < offset)
					{
						foundIndex = item.Value.IndexText;
						itemInfo = item.Value;
						offset = distance;
					}
				}
			}
			return itemInfo;
		}
		
		/// <summary>
		/// 鼠标移动
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);

			// While a press is in progress, hover states are frozen so the pressed item keeps
			// state 2.
			if (mMouseDownItem != null)
			{
				return;
			}
			skItemInfo itemInfo = GetItemInfo(e.Location);
			bool changed = false;
			// Every item is set to 1 if it is the hit item and to 0 otherwise, and the repaint
			// happens only when some state changed, so plain moves do not redraw.
			foreach (skItemInfo specialInfo in mDictSpecial.Values)
			{
				int oldState = specialInfo.State;
				specialInfo.State = (specialInfo == itemInfo) ? 1 : 0;
				if (oldState != specialInfo.State)
				{
					changed = true;
				}
			}
			if (changed)
			{
				AutoRefreshUI();
			}
		}
		
		/// <summary>
		/// 鼠标按下
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			skItemInfo itemInfo = GetItemInfo(e.Location);
			if (itemInfo != null)
			{
				// A press outside every item leaves mMouseDownItem null, so the release below only
				// resets states.
				itemInfo.State = 2;
				mMouseDownItem = itemInfo;
			}
			base.OnMouseDown(e);
		}
		
		/// <summary>
		/// Completes a press: a click counts only when the release hit-tests to the same item that
		/// was pressed.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			if (mMouseDownItem != null)
			{
				// Releasing over a different item or over empty space cancels the click without
				// raising ItemClick.
				if (mMouseDownItem.Equals(GetItemInfo(e.Location)))
				{
					WriteTip(mMouseDownItem.Text);
					if (ItemClick != null)
					{
						ItemClick(this, mMouseDownItem);
					}
				}
				// Cleared before the loop so the next press starts fresh; a repaint follows so the
				// pressed look goes away.
				mMouseDownItem = null;
				AutoRefreshUI();
			}
			foreach (skItemInfo value in mDictSpecial.Values)
			{
				if (mMouseDownItem != null)
				{
					value.State = 2;
				}
				else if (value.State == 2)
				{
					// An item still in the pressed state drops back to hover state 1 and triggers
					// a repaint.
					value.State = 1;
					AutoRefreshUI();
				}
			}
			base.OnMouseUp(e);
		}
	}
}
