/*
 * Translates between the client search types and the CARE engine types. SearchQueryToCareQuery
 * copies each setting of a SearchQuery onto a new CARE.Query and then inserts its words.
 * CareResultToSearchResult walks a CARE.ResultsStore by index and builds one ResultItem per
 * result. The map type decides which edge lists are copied: field edges for SEARCHMAP_FIRST, word
 * edges for SEARCHMAP_SECOND, and both for SEARCHMAP_BOTH. The two methods share no state.
 */
using CARE = Galtarix.Care2;
using Galtarix.QUANODOR.ClientInterface;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Converts the SearchQuery object to a CARE query object
    /// and vice versa
    /// </summary>
    internal static class ConvertQuery
    {
        public static CARE.Query SearchQueryToCareQuery(SearchQuery SearchQueryToConvert)
        {
            // The matching type goes to the constructor, and every other option goes through its
            // own setter before any word is inserted.
            CARE.Query query = new CARE.Query(SearchQueryToConvert.MatchingType);

            query.SetMaximumResults(SearchQueryToConvert.MaximumResults);
            query.SetMinThreshold(SearchQueryToConvert.MinimumThreshold);
            query.SetSearchType(SearchQueryToConvert.SearchType);
            query.SetSearchMap(SearchQueryToConvert.MapType);
            query.SetWeightType(SearchQueryToConvert.WeightType);
            query.SetOptimizeForPrecision(SearchQueryToConvert.OptimizeForPrecision);
            // The CARE setter takes a uint, so the client value is cast here.
            query.SetMaximumIntermediateResults((uint)SearchQueryToConvert.MaxIntermediateResults);

            // Words are inserted in the order Text enumerates them. An empty Text gives a query
            // with settings but no words.
            foreach (string word in SearchQueryToConvert.Text)
            {
                query.InsertQueryWord(word);
            }

            return query;
        }

        public static SearchResult CareResultToSearchResult(CARE.ResultsStore CareResultStore, eSearchMap mapType)
        {
            SearchResult searchResults = new SearchResult();

            CARE.ResItem64 pCareResult = null;
            EdgeItem newEdge = null;

            // Items are added in store index order, so the result order matches the store. An
            // empty store returns a SearchResult with no items added.
            for (uint i = 0; i < CareResultStore.GetResultsCount(); i++)
            {
                pCareResult = CareResultStore.GetResultByIndex(i);

                ResultItem resultItem = new ResultItem();
                resultItem.Score = pCareResult.GetScore();
                resultItem.RecordID = pCareResult.GetRecID();

                // For any other map value, neither this branch nor the word-edge branch runs, and
                // the item carries only its score and record ID.
                if ((mapType == eSearchMap.SEARCHMAP_BOTH) || (mapType == eSearchMap.SEARCHMAP_FIRST))
                {
                    for (uint j = 0; j < pCareResult.GetFieldEdgesCount(); j++)
                    {
                        CARE.EdgeItem pCareEdge = pCareResult.GetFieldEdgeByIndex(j);

                        newEdge = new EdgeItem();
                        newEdge.FieldID = pCareEdge.Field;
                        newEdge.QueryCount = pCareEdge.Qrycnt;
                        // QueryLen and TargetLen are narrowed to short for the client EdgeItem.
                        // The other edge values are assigned as they are.
                        newEdge.QueryLength = (short)pCareEdge.QueryLen;
                        newEdge.QueryWeight = pCareEdge.QueryWeight;
                        newEdge.Score = pCareEdge.EdgeScore;
                        newEdge.SubfieldID = pCareEdge.Subfield;
                        newEdge.TargetFrequency = pCareEdge.TargetFreq;
                        newEdge.TargetLength = (short)pCareEdge.TargetLen;
                        newEdge.TargetWeight = pCareEdge.TargetWeight;

                        resultItem.FieldEdges.Add(newEdge);
                    }
                }

                // Word edges use the same field-by-field mapping as field edges, but they go into
                // WordEdges.
                if ((mapType == eSearchMap.SEARCHMAP_BOTH) || (mapType == eSearchMap.SEARCHMAP_SECOND))
                {
                    for (uint j = 0; j < pCareResult.GetWordEdgesCount(); j++)
                    {
                        CARE.EdgeItem pCareEdge = pCareResult.GetWordEdgeByIndex(j);

                        newEdge = new EdgeItem();
                        newEdge.FieldID = pCareEdge.Field;
                        newEdge.QueryCount = pCareEdge.Qrycnt;
                        newEdge.QueryLength = (short)pCareEdge.QueryLen;
                        newEdge.QueryWeight = pCareEdge.QueryWeight;
                        newEdge.Score = pCareEdge.EdgeScore;
                        newEdge.SubfieldID = pCareEdge.Subfield;
                        newEdge.TargetFrequency = pCareEdge.TargetFreq;
                        newEdge.TargetLength = (short)pCareEdge.TargetLen;
                        newEdge.TargetWeight = pCareEdge.TargetWeight;

                        resultItem.WordEdges.Add(newEdge);
                    }
                }
                // The item is added only after both of its edge lists have been filled.
                searchResults.Results.Add(resultItem);
            }

            return searchResults;
        }
    }
}
