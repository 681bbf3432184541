/*
 * Defines three types: a tree view built on skTableView, an IComparer for skCell values, and
 * pdTreeViewArgs, a cancelable event argument carrying new and old text, a node and a button. The
 * view exposes a pdTreeNodeCollection through Nodes, six events for selection, button clicks and
 * expand/collapse, and layout and appearance properties. It also overrides the mouse, cell and
 * double-click handlers. As written, the event accessors keep no handlers, getters return fixed
 * values (null, 0, true, Color.Empty, ImageLayout.None), setters discard their value and the
 * overridden handlers do nothing, so the private fields keep their defaults.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using quameVik;
using quameVik.Android;


namespace quameVik.CoreModule
{
    /// <summary>
    /// Compare returns 0 for every pair, so any sort using this comparer treats all cells as equal.
    /// List&lt;T&gt;.Sort is not stable, so the order after such a sort need not match the order
    /// before it.
    /// </summary>
    public class pdTreeButtonCompare : IComparer<skCell>
    {
        int IComparer<skCell>.Compare(skCell x, skCell y)
        {
            return 0;
        }
    }
    #region 事件包装类
    /// <summary>
    /// Derives from CancelEventArgs, so handlers see the inherited Cancel flag; no constructor here
    /// assigns it, so it keeps its default of false.
    /// </summary>
    public class pdTreeViewArgs : CancelEventArgs
    {
        private string m_NewText;
        private string m_OldText;
        private pdTreeNode m_Node;
        private pdTreeButton m_Button;


        public pdTreeViewArgs()
        {
        }

        public pdTreeViewArgs(pdTreeNode node)
        {
        }

        public pdTreeViewArgs(pdTreeNode node, bool cancel)
        {
        }

        public pdTreeViewArgs(string strNewText, string strOldText, pdTreeNode node)
        {
        }


        /// <summary>
        /// The NewText, OldText, Node and Button getters all return null and their setters discard
        /// the value, so a handler reading them always gets null.
        /// </summary>
        public string NewText
        {
            get
            {
                return null;
            }

            set
            {
            }
        }

        public string OldText
        {
            get
            {
                return null;
            }

            set
            {
            }
        }

        public pdTreeNode Node
        {
            get
            {
                return null;
            }

            set
            {
            }
        }

        public pdTreeButton Button
        {
            get
            {
                return null;
            }

            set
            {
            }
        }
    }
    #endregion




    /// <summary>
    /// Tree control derived from skTableView. Its private fields hold a root node, active and hover
    /// nodes, sizes, a Windows Forms timer, an image and one handler field for each of the six
    /// events.
    /// </summary>
    public class pdTreeView : skTableView
    {
        private pdTreeNode m_rootNode;
        private bool m_scrolled;
        private int m_step;
        private int m_height;
        private int m_index;
        private pdTreeNode m_active;
        private string m_keystr;
        private Rectangle m_rect;
        private pdTreeNode m_hoverNode;
        /// <summary>
        /// A System.Windows.Forms.Timer raises Tick on the UI thread, so a Tick handler such as
        /// OnTimer can touch controls without marshalling.
        /// </summary>
        private System.Windows.Forms.Timer m_timer;
        private bool m_odd;
        private Image m_image;
        private EventHandler<pdTreeViewArgs> m_eventSelectedIndexChanged;
        private EventHandler<pdTreeViewArgs> m_eventButtonClick;
        private EventHandler<pdTreeViewArgs> m_eventBeforeExpand;
        private EventHandler<pdTreeViewArgs> m_eventAfterExpand;
        private EventHandler<pdTreeViewArgs> m_eventBeforeCollapse;
        private EventHandler<pdTreeViewArgs> m_eventAfterCollapse;



        #region "事件函数"
        /// <summary>
        /// Each of the six event accessors has an empty add and remove, so subscribing with +=
        /// stores nothing in the matching m_event field and no handler is called through it.
        /// </summary>
        public event EventHandler<pdTreeViewArgs> SelectedIndexChanged
        {
            add
            {
            }

            remove
            {
            }
        }

        public event EventHandler<pdTreeViewArgs> ButtonClick
        {
            add
            {
            }

            remove
            {
            }
        }

        public event EventHandler<pdTreeViewArgs> BeforeExpand
        {
            add
            {
            }

            remove
            {
            }
        }

        public event EventHandler<pdTreeViewArgs> AfterExpand
        {
            add
            {
            }

            remove
            {
            }
        }

        public event EventHandler<pdTreeViewArgs> BeforeCollapse
        {
            add
            {
            }

            remove
            {
            }
        }

        public event EventHandler<pdTreeViewArgs> AfterCollapse
        {
            add
            {
            }

            remove
            {
            }
        }
        #endregion


        #region "属性"
        /// <summary>
        /// ColorLeave, ColorCheck and ColorHover are public static mutable fields shared by every
        /// pdTreeView in the process, so assigning one changes it for all instances; their RGB
        /// values are (250,250,250), (235,236,237) and (240,241,242).
        /// </summary>
        public static Color ColorLeave = Color.FromArgb(250, 250, 250);

        public static Color ColorCheck = Color.FromArgb(235, 236, 237);

        public static Color ColorHover = Color.FromArgb(240, 241, 242);

        /// <summary>
        /// mSuspendLayout is protected so subclasses can read it, but the IsSuspendLayout getter
        /// returns true regardless of its value and the setter ignores what it is given.
        /// </summary>
        protected bool mSuspendLayout;

        public virtual bool IsSuspendLayout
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
        /// Returns Color.Empty, whose IsEmpty is true, so code comparing the result against a
        /// concrete color should check IsEmpty first.
        /// </summary>
        public override Color skBackgroundColor
        {
            get
            {
                return Color.Empty;
            }

            set
            {
            }
        }
        #endregion




        #region "函数"
        public pdTreeView()
        {
        }

        public void CheckColumn()
        {
        }

        /// <summary>
        /// GetChildIndex returns 0 for any node, and SetChildIndex ignores both arguments, so
        /// calling these two does not change node order.
        /// </summary>
        public int GetChildIndex(pdTreeNode node)
        {
            return 0;
        }

        public void SetChildIndex(pdTreeNode node, int index)
        {
        }

        /// <summary>
        /// GetNode and GetNodeEndWithName return null for every rowName, so callers must treat null
        /// as not found.
        /// </summary>
        public pdTreeNode GetNode(string rowName)
        {
            return null;
        }

        public pdTreeNode GetNodeEndWithName(string rowName)
        {
            return null;
        }

        public void ScrollControlIntoView(pdTreeNode node)
        {
        }
        #endregion




        #region "属性"
        public pdTreeNode SelectedNode
        {
            get
            {
                return null;
            }

            set
            {
            }
        }

        /// <summary>
        /// Nodes returns null, so code such as view.Nodes.Add needs a null check on Nodes first.
        /// </summary>
        public pdTreeNodeCollection Nodes
        {
            get
            {
                return null;
            }
        }

        public int LabelHeight
        {
            get
            {
                return 0;
            }

            set
            {
            }
        }

        public int ItemHeight
        {
            get
            {
                return 0;
            }

            set
            {
            }
        }

        public int Indent
        {
            get
            {
                return 0;
            }

            set
            {
            }
        }

        [Description("用于由节点的 FullPath 属性返回的路径的字符串分隔符")]
        public string PathSeparator
        {
            get
            {
                return null;
            }

            set
            {
            }
        }

        /// <summary>
        /// Declared without override or new, this Enabled hides the inherited Enabled. Code holding
        /// the view through a base-class reference reads and sets the inherited property, while
        /// code holding a pdTreeView gets this one, whose getter returns true.
        /// </summary>
        public bool Enabled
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
        /// These attributes hide BackgroundImageLayout from the property grid, from designer
        /// serialization and from IntelliSense; the getter returns ImageLayout.None and the setter
        /// ignores its value.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public override ImageLayout BackgroundImageLayout
        {
            get
            {
                return ImageLayout.None;
            }

            set
            {
            }
        }

        public virtual Image skBackgroundImageDrop
        {
            get
            {
                return null;
            }

            set
            {
            }
        }
        #endregion


        #region "函数"
        protected virtual void DrawBackgroundImage(Graphics g, Rectangle rect)
        {
        }

        /// <summary>
        /// OnNodeChanged and OnNodeRemoved take the DataGridView row-added and row-removed argument
        /// types, which match the RowsAdded and RowsRemoved handler signatures.
        /// </summary>
        private void OnNodeChanged(object c, DataGridViewRowsAddedEventArgs e)
        {
        }

        internal void OnChildAdd(pdTreeNode c)
        {
        }

        private void OnNodeRemoved(object c, DataGridViewRowsRemovedEventArgs e)
        {
        }

        private void OnTimer(object c, EventArgs e)
        {
        }

        private void OnNodeButtonClick(object c, pdTreeViewArgs e)
        {
        }

        private void OnBeforeExpandNode(object c, pdTreeViewArgs e)
        {
        }

        private void OnAfterExpandNode(object c, pdTreeViewArgs e)
        {
        }

        private void OnBeforeCollapseNode(object c, pdTreeViewArgs e)
        {
        }

        private void OnAfterCollapseNode(object c, pdTreeViewArgs e)
        {
        }

        private List<pdTreeNode> GetRootNode(pdTreeNode c)
        {
            return null;
        }

        private void OnNodeDragEnter(object c, DragEventArgs e)
        {
        }

        private void OnNodeDragDrop(object c, DragEventArgs e)
        {
        }

        private void OnDragDropEnd(object c, EventArgs e)
        {
        }

        private void OnDragDropLeave(object c, EventArgs e)
        {
        }

        public virtual void AutoLayout(bool refreshUI = false)
        {
        }

        /// <summary>
        /// Returns 0 for any node, null included, just as GetChildIndex does.
        /// </summary>
        public int GetNodeIndex(pdTreeNode node)
        {
            return 0;
        }

        /// <summary>
        /// None of the overridden cell and mouse handlers from here down calls its base
        /// implementation. Base-class handling of these inputs therefore does not run for this
        /// view, including the raising of events such as MouseDown, MouseUp, MouseMove, MouseLeave
        /// and DoubleClick.
        /// </summary>
        protected override void OnCellMouseEnter(DataGridViewCellEventArgs e)
        {
        }

        protected override void OnCellMouseLeave(DataGridViewCellEventArgs e)
        {
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
        }

        protected override void OnMouseLeave(EventArgs e)
        {
        }

        protected override void OnDoubleClick(EventArgs e)
        {
        }
        #endregion
    }
}
