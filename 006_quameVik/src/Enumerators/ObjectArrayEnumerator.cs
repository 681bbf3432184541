/*
 * Implements the non-generic IEnumerator over an object array and a count passed to its
 * constructor. As written, it stores neither value, MoveNext always returns true and Current
 * always returns null.
 */
using System.Collections;




namespace Enumerators
{
    internal class ObjectArrayEnumerator : IEnumerator
    {
        private object[] m_items;
        private int m_count;
        private int m_index;


        public ObjectArrayEnumerator(object[] items, int count)
        {
        }

        public bool MoveNext()
        {
            return true;
        }

        public void Reset()
        {
        }

        public object Current
        {
            get
            {
                return null;
            }
        }
    }
}
