/*
 * Wraps the engine query held in m_pQuery. The constructor creates it from the matching type, and
 * each Set method writes one value straight into its Parameters. Query words go into the engine as
 * wide strings and come back through an index, and UnmanagedDispose releases the engine query and
 * nulls the pointer.
 */
using Galtarix.QUANODOR;

namespace Galtarix.Care2
{
    /// <summary>
    /// The query's terms and parameters, kept in the engine's query.
    /// </summary>
    public partial class Query
    {
        public unsafe Query(eMatchingType matchingType)
        {
            // The cast keeps the numeric value, so eMatchingType and FoX.eQueryType must agree
            // member by member.
            m_pQuery = FoX.CareQuery.Create((FoX.eQueryType)matchingType);
        }

        public unsafe void SetMaximumResults(uint maximumResults)
        {
            m_pQuery->Parameters.MaximumResults = maximumResults;
        }

        public unsafe void SetMinThreshold(double minThreshold)
        {
            m_pQuery->Parameters.MinThreshold = minThreshold;
        }

        public unsafe void SetSearchType(eDatabaseSearchType searchType)
        {
            // The engine parameter is an int, so the enum passes as its number. The same holds for
            // SearchMap and WeightType.
            m_pQuery->Parameters.SearchType = (int)searchType;
        }

        public unsafe void SetSearchMap(eSearchMap searchMap)
        {
            m_pQuery->Parameters.SearchMap = (int)searchMap;
        }

        public unsafe void SetWeightType(eWeightEvalType weightType)
        {
            m_pQuery->Parameters.WeightType = (int)weightType;
        }

        public unsafe void SetOptimizeForPrecision(bool optimizeForPrecision)
        {
            m_pQuery->Parameters.OptimizeForPrecision = optimizeForPrecision;
        }

        public unsafe void SetMaximumIntermediateResults(uint maximumIntermediateResults)
        {
            m_pQuery->Parameters.MaximumIntermediateResults = maximumIntermediateResults;
        }

        public unsafe uint InsertQueryWord(string word, float weight, eStrType stringType, ushort field, ushort subfield)
        {
            std.wstring text = default(std.wstring);
            try
            {
                // The word is converted into a local wide string, and the finally clears it even
                // when conversion or AddQueryCondition throws.
                Tools.ManagedStringToCareString(word, &text);
                // Returns the engine's uint result for the added condition. Subfield is passed
                // here but is not read back by GetQueryWordByIndex.
                return m_pQuery->AddQueryCondition(&text, weight, (FoX.Care2.eStrType)stringType, field, subfield);
            }
            finally
            {
                text.clear();
            }
        }

        public unsafe uint GetQueryWordsCount()
        {
            return m_pQuery->GetConditionCount();
        }

        public unsafe string GetQueryWordByIndex(uint index)
        {
            std.wstring text = default(std.wstring);
            float weight;
            FoX.Care2.eStrType stringType;
            ushort field;
            try
            {
                // The return value, a managed copy of the text, is computed before the finally
                // clears the wide string. When TryGetQueryCondition returns false, the result is
                // null, and weight, type and field are always discarded.
                return m_pQuery->TryGetQueryCondition(index, &text, &weight, &stringType, &field) ? text.ToString() : null;
            }
            finally
            {
                text.clear();
            }
        }

        private unsafe void UnmanagedDispose()
        {
            // Nulling the pointer makes a second call do nothing instead of releasing the engine
            // query twice.
            if (m_pQuery != null)
            {
                FoX.CareQuery.Release(m_pQuery);
                m_pQuery = null;
            }
        }
    }
}
