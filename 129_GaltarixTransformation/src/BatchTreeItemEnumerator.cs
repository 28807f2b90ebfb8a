namespace Galtarix.Transformation {
    //================================================
    // BatchTreeItemEnumerator
    // This class is going to pass control to imlicit 
    // Visitor class FolderSubNodesCollection as soon 
    // as it gets created.
    // It still helps us to implement folder iteration logic.
    //================================================
    internal class BatchTreeItemEnumerator : System.Collections.Generic.IEnumerator<IBatchTreeItem> {
        private FolderSubNodesCollection m_FolderSubNodesCollection = null;
        private int m_CurIndex = -1;
        private IBatchTreeItem m_CurSubNode = null;
        
        public BatchTreeItemEnumerator(FolderSubNodesCollection Collection) {
            this.m_FolderSubNodesCollection = Collection;
            this.m_CurIndex = -1;
            this.m_CurSubNode = null;
        }

        public IBatchTreeItem Current {
            get { return this.m_CurSubNode; }
        }

        public void Dispose() {
            this.m_FolderSubNodesCollection = null;
        }

        object System.Collections.IEnumerator.Current {
            get { return this.m_CurSubNode; }
        }

        /// <summary>
        /// The index is advanced before the bounds check, so the first call reads item 0. Past the
        /// end, Current keeps the last item returned.
        /// </summary>
        public bool MoveNext() {
            if(++this.m_CurIndex >= this.m_FolderSubNodesCollection.Count)
                return false;
            else {
                this.m_CurSubNode = m_FolderSubNodesCollection[this.m_CurIndex];
                return true;
            }
        }

        /// <summary>
        /// Only the index is rewound. Current keeps its last item until the next MoveNext.
        /// </summary>
        public void Reset() {
            this.m_CurIndex = -1;
        }
    }
}
