/*
 * Owns the engine results that RecordSearch.SearchForRecord returns. UnmanagedDispose releases
 * them once and nulls the pointer, so later calls do nothing.
 */
namespace Galtarix.Care2
{
    /// <summary>
    /// The found records of one search, best first.
    /// </summary>
    public partial class ResultsStore
    {
        internal unsafe ResultsStore(FoX.Care2.ResultsStore* resultsStore)
        {
            m_pResultsStore = resultsStore;
        }

        public unsafe uint GetResultsCount()
        {
            return m_pResultsStore->GetResultsCount();
        }

        private unsafe void UnmanagedDispose()
        {
            if (m_pResultsStore != null)
            {
                FoX.Care2.ResultsStore.Release(m_pResultsStore);
                m_pResultsStore = null;
            }
        }
    }
}
