/*
 * Holds the child nodes of one pdTreeNode owner as a CollectionBase. Its many Add overloads take
 * either a ready node or its parts: key, text, fore color, label flag, plus/minus flag, icon,
 * count text or tag. Each overload can also take a position index and a rowIndex that defaults to
 * -1. As written, every member returns a fixed value (null, true or 0) or does nothing, and none
 * touches the inherited InnerList, so the inherited Count stays at zero.
 */
using System.ComponentModel;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;





namespace quameVik.CoreModule
{
    /// <summary>
    /// ToolboxItem(false) keeps this collection type out of the Windows Forms designer toolbox.
    /// </summary>
    [ToolboxItem(false)]
    public class pdTreeNodeCollection : CollectionBase
    {
        /// <summary>
        /// The node whose children this collection holds; the constructor does not assign it, so it
        /// stays null.
        /// </summary>
        private pdTreeNode m_owner;


        public pdTreeNodeCollection(pdTreeNode owner)
        {
        }

        /// <summary>
        /// Each Add overload returns null, so callers must not chain calls on the returned node. In
        /// every overload, rowIndex defaults to -1 when omitted.
        /// </summary>
        public virtual pdTreeNode Add(pdTreeNode node, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, Color foreColor, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, Color foreColor, bool isLabel, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, Color foreColor, bool isLabel, bool showPlusMinus, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, bool isLabel, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, bool isLabel, bool showPlusMinus, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, bool isLabel, bool showPlusMinus, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, Image nodeIcon, string NodeCountNumber, int rowIndex = -1)
        {
            return null;
        }


        public pdTreeNode Add(string key, string text, Image nodeIcon, string NodeCountNumber, object tag, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(string key, string text, bool showPlusMinus, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        /// <summary>
        /// The overloads with a leading index mirror the ones above with an extra position
        /// argument; like them, they return null and leave the collection unchanged.
        /// </summary>
        public virtual pdTreeNode Add(int index, pdTreeNode node, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Color foreColor, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Color foreColor, bool isLabel, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Color foreColor, bool isLabel, bool showPlusMinus, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, bool isLabel, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, bool isLabel, bool showPlusMinus, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, bool isLabel, bool showPlusMinus, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Image nodeIcon, string NodeCountNumber, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, Image nodeIcon, string nodeCountNumber, object tag, int rowIndex = -1)
        {
            return null;
        }

        public pdTreeNode Add(int index, string key, string text, bool showPlusMinus, Image nodeIcon, int rowIndex = -1)
        {
            return null;
        }

        private pdTreeNode AddInner(pdTreeNode node, int rowIndex = -1)
        {
            return null;
        }

        private pdTreeNode InsertInner(pdTreeNode node, int index, int rowIndex = -1)
        {
            return null;
        }

        public virtual void AddRange(pdTreeNode[] nodes)
        {
        }

        /// <summary>
        /// This Clear is a new virtual method that hides CollectionBase.Clear. A call through a
        /// CollectionBase reference runs the base Clear, which empties InnerList, while a call
        /// through this type runs this empty body.
        /// </summary>
        public virtual void Clear()
        {
        }

        /// <summary>
        /// Returns true for every argument, null included, whether or not the node was ever added.
        /// </summary>
        public bool Contains(pdTreeNode node)
        {
            return true;
        }

        public void Remove(pdTreeNode node)
        {
        }

        internal void OnNodeChanged(pdTreeNode c)
        {
        }

        private bool IsExpanded(int c)
        {
            return true;
        }

        /// <summary>
        /// IndexOf and IndexOfKey both return 0 for every input, the same value a match at the
        /// first position would give, so a result of 0 does not show that the node or key is
        /// present.
        /// </summary>
        public int IndexOf(pdTreeNode node)
        {
            return 0;
        }

        public virtual int IndexOfKey(string key)
        {
            return 0;
        }

        /// <summary>
        /// This GetEnumerator hides the one inherited from CollectionBase. A foreach over a
        /// variable typed as pdTreeNodeCollection binds here and gets null, while one through
        /// IEnumerable or CollectionBase uses the base enumerator over InnerList.
        /// </summary>
        public System.Collections.IEnumerator GetEnumerator()
        {
            return null;
        }

        /// <summary>
        /// The int indexer getter returns null for any index, with no range check, and the setter
        /// discards its value.
        /// </summary>
        public virtual pdTreeNode this[int index]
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
        /// The key indexer returns null for every key, null and empty strings included.
        /// </summary>
        public virtual pdTreeNode this[string key]
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Returns null rather than an empty array, so callers looping over the result need a null
        /// check.
        /// </summary>
        public pdTreeNode[] ToArray()
        {
            return null;
        }

        private pdTreeNode GetNodeInner(pdTreeNode c, string e)
        {
            return null;
        }
    }
}
