using System;
using System.Collections;
using System.Collections.Generic;

namespace Galtarix.Transformation
{
    /// <summary>
    /// Enumerator object for a <see cref="PageCollection"/> object.
    /// </summary>
    public class PageEnumerator : IEnumerator<Interfaces.IPageInfo>
    {
        private IPageCollection m_PageCollection;
        private int m_CurIndex;
        private Interfaces.IPageInfo m_CurPage;

        /// <summary>
        /// <summary>Constructor.</summary>
        /// </summary>
        /// <remarks>This type is instantiated when callers attempt to enumerate the child
        /// elements of the parent <see cref="PageCollection"/>. Callers should not instantiate this type
        /// directly.</remarks>
        public PageEnumerator(IPageCollection Collection)
        {
            m_PageCollection = Collection;
            // Starts before the first page, so the first MoveNext lands on index 0.
            m_CurIndex = -1;
            m_CurPage = null;
        }

        /// <summary>
        /// Advances the enumerator to the next element of the <see cref="PageCollection"/>.
        /// </summary>
        public bool MoveNext()
        {
            // Count is read on every call, so pages added or removed during enumeration change
            // where it stops.
            if(++m_CurIndex >= m_PageCollection.Count)
                return false;
            else
            {
                m_CurPage = m_PageCollection[m_CurIndex];
                return true;
            }
        }
	
        /// <summary>
        /// Sets the enumerator to its initial position, which is before the first element.
        /// </summary>
        public void Reset()
        {
            // Current is not cleared here; it keeps the last page until the next successful
            // MoveNext.
            m_CurIndex = -1;
        }

        /// <summary>
        /// Disposes the enumerator.
        /// </summary>
        void IDisposable.Dispose()
        {
        }

        /// <summary>
        /// Null before the first MoveNext; after the end it keeps the last page.
        /// </summary>
        public Interfaces.IPageInfo Current => m_CurPage;

        object IEnumerator.Current => this.Current;
    }
}
