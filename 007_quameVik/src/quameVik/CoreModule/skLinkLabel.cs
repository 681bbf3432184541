/*
 * Link-style label built on skLabel that changes the mouse cursor over special items. After the
 * base mouse handling updates item states, the cursor becomes a hand while an item is hovered or a
 * press is in progress, and otherwise returns to skCursor. Leaving the control always sets the
 * arrow cursor. An underline offset property requests a repaint when changed.
 */
using System.Windows.Forms;

namespace quameVik.CoreModule
{
	/// <summary>
	/// 超链接文本框
	/// </summary>
	public class skLinkLabel : skLabel
	{
		private int m_LineYOffset;
		/// <summary>
		/// 自适应宽度和高度时刷新UI
		/// </summary>
		protected override bool AutoRefresh{get{return true;}}
		/// <summary>
		/// Cursor shown while the pointer is inside the control but not over a special item.
		/// </summary>
		protected Cursor mCursor;
		
		/// <summary>
		/// 超链接下划线Y轴偏移值
		/// </summary>
		public int skLineYOffset
		{
			get
			{
				return m_LineYOffset;
			}
			set
			{
				m_LineYOffset = value;
				if (IsHandleCreated)
				{
					AutoRefreshUI();
				}
			}
		}
		
		/// <summary>
		/// 鼠标指针
		/// </summary>
		public Cursor skCursor
		{
			get
			{
				return mCursor;
			}
			set
			{
				mCursor = value;
			}
		}
		
		/// <summary>
		/// 鼠标进入事件
		/// </summary>
		protected override void OnMouseEnter(System.EventArgs e)
		{
			base.OnMouseEnter(e);
			base.Cursor = mCursor;
		}
		
		/// <summary>
		/// 鼠标移动事件
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			// Runs after base.OnMouseMove, so the item states checked here are already updated for
			// this position.
			if (mMouseDownItem != null && Cursor != Cursors.Hand)
			{
				Cursor = Cursors.Hand;
				return;
			}
			bool itemHovered = false;
			foreach (skItemInfo item in mDictSpecial.Values)
			{
				if (item.State == 1)
				{
					itemHovered = true;
				}
			}
			if (itemHovered && Cursor != Cursors.Hand)
			{
				Cursor = Cursors.Hand;
			}
			else if (!itemHovered && Cursor != mCursor)
			{
				Cursor = mCursor;
			}
		}
		
		/// <summary>
		/// 鼠标离开事件
		/// </summary>
		protected override void OnMouseLeave(System.EventArgs e)
		{
			base.OnMouseLeave(e);
			// Leaving sets the arrow cursor, not mCursor; OnMouseEnter restores mCursor on the
			// next entry.
			base.Cursor = Cursors.Arrow;
		}
	}
}
