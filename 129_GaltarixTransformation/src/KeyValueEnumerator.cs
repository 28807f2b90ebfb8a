/*
 * Walks an IKeyValuePairCollection by index from 0 to Count - 1. MoveNext caches the item it
 * reads, so Current returns it without another lookup.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;

using Galtarix.Transformation.Interfaces;

namespace Galtarix.Transformation
{
    public class KeyValueEnumerator : IEnumerator<IKeyValuePair>
    {
        private Galtarix.Transformation.Interfaces.IKeyValuePairCollection m_KeyValueCollection;
        private int m_CurIndex;
        private IKeyValuePair m_CurDocument;

        public KeyValueEnumerator(Galtarix.Transformation.Interfaces.IKeyValuePairCollection Collection)
        {
            m_KeyValueCollection = Collection;
            m_CurIndex = -1;
            m_CurDocument = null;
        }

        public bool MoveNext()
        {
            // The index starts at -1, so the first call reads item 0. Past the end the call
            // returns false and Current keeps the last item read, which Reset does not clear
            // either.
            if (++m_CurIndex >= m_KeyValueCollection.Count)
                return false;
            else
                m_CurDocument = m_KeyValueCollection[m_CurIndex];

            return true;
        }

        public void Reset()
        { m_CurIndex = -1; }

        void IDisposable.Dispose() { }

        public IKeyValuePair Current
        {
            get { return m_CurDocument; }
        }

        object IEnumerator.Current
        {
            get { return Current; }
        }
    }
}
