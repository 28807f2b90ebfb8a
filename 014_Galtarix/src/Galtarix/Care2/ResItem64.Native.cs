/*
 * Stands for the result at m_ResIndex in an engine results store that the ResultsStore owns. Every
 * getter reads afresh from that store, so these values stay valid only while the store is not
 * released. UnmanagedDispose only drops the pointer and never releases the store.
 */
namespace Galtarix.Care2
{
    /// <summary>
    /// One found record: its id, score and the edges from query terms to its fields; the results store owns it.
    /// </summary>
    public partial class ResItem64
    {
        internal unsafe ResItem64(FoX.Care2.ResultsStore* resultsStore, uint index)
        {
            m_pResultsStore = resultsStore;
            m_ResIndex = index;
        }

        public unsafe float GetScore()
        {
            return m_pResultsStore->GetResult(m_ResIndex).Score;
        }

        public unsafe ulong GetRecID()
        {
            return m_pResultsStore->GetResult(m_ResIndex).RecordId;
        }

        public unsafe uint GetFieldEdgesCount()
        {
            return m_pResultsStore->GetFieldEdgesCount(m_ResIndex);
        }

        public unsafe EdgeItem GetFieldEdgeByIndex(uint index)
        {
            return ToEdgeItem(m_pResultsStore->GetFieldEdge(m_ResIndex, index));
        }

        public unsafe uint GetWordEdgesCount()
        {
            return m_pResultsStore->GetWordEdgesCount(m_ResIndex);
        }

        public unsafe EdgeItem GetWordEdgeByIndex(uint index)
        {
            return ToEdgeItem(m_pResultsStore->GetWordEdge(m_ResIndex, index));
        }

        private static EdgeItem ToEdgeItem(FoX.Care2.EdgeItem edge)
        {
            // Copies the nine engine edge values one to one, in this order, into the managed
            // EdgeItem.
            return new EdgeItem(edge.Field, edge.Subfield, edge.QueryCount, edge.QueryWeight, edge.TargetWeight, edge.EdgeScore, edge.TargetFrequency, edge.QueryLength, edge.TargetLength);
        }

        private unsafe void UnmanagedDispose()
        {
            m_pResultsStore = null;
        }
    }
}
