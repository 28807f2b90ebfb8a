/*
 * Translates between the client-facing search types and the Galtarix.Care2 engine types.
 * SearchQueryToCareQuery copies the query settings onto a new Care Query and then inserts one
 * query word per entry of Text. For each word it uses ConvertStringType to map the optional string
 * type. CareResultToSearchResult goes the other way: it reads scored records out of a ResultsStore
 * by index and, depending on the map type, copies their field edges, word edges or both into
 * client EdgeItem objects. The class keeps no fields, so its methods share no state between calls.
 */
using System;
using Galtarix.Care2;
using Galtarix.QUANODOR.ClientInterface;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Galtarix.QUANODOR.Server
{
    internal static class ConvertQuery
    {
        /// <summary>
        /// Text drives the loop. FieldWeights, DatabaseFieldTargets and QuerySearchStringTypes are
        /// optional parallel lists: when null or empty each word gets weight 0, target 0 and
        /// Auto. When one is non-empty it must be at least as long as Text, or indexing past
        /// its end throws.
        /// </summary>
        public static Query SearchQueryToCareQuery(SearchQuery searchQuery)
        {
            Query result = new Query(searchQuery.MatchingType);

            result.SetMaximumResults(searchQuery.MaximumResults);
            result.SetMinThreshold(searchQuery.MinimumThreshold);
            result.SetSearchType(searchQuery.SearchType);
            result.SetSearchMap(searchQuery.MapType);
            result.SetWeightType(searchQuery.WeightType);
            result.SetOptimizeForPrecision(searchQuery.OptimizeForPrecision);
            result.SetMaximumIntermediateResults((uint)searchQuery.MaxIntermediateResults);

            // Each Text entry becomes one query word, so an empty Text list yields a Query that
            // carries the settings but holds no words.
            for (int i = 0; i < searchQuery.Text.Count; i++)
            {
                string unit = searchQuery.Text[i];
                // Example: Text ["anna","berg"] with FieldWeights [3,1] and no targets or types
                // inserts (anna, 3.0, Auto, 0) and then (berg, 1.0, Auto, 0).
                int unitWeight = searchQuery.FieldWeights != null && searchQuery.FieldWeights.Count > 0 ? searchQuery.FieldWeights[i] : 0;
                ushort fieldTarget = searchQuery.DatabaseFieldTargets != null && searchQuery.DatabaseFieldTargets.Count > 0 ? (ushort)searchQuery.DatabaseFieldTargets[i] : (ushort)0;

                eStrType eSearchStringStyle = searchQuery.QuerySearchStringTypes != null && searchQuery.QuerySearchStringTypes.Count > 0 ? ConvertStringType(searchQuery.QuerySearchStringTypes[i]) : eStrType.Auto;

                // The integer weight is passed as a float, and the final argument is always 0 in
                // this call.
                result.InsertQueryWord(unit, (float)unitWeight, eSearchStringStyle, fieldTarget, (ushort)0);
            }


            return result;
        }

        /// <summary>
        /// Maps each listed SearchStringType member to the eStrType member of the same name. Any
        /// other value, such as an arbitrary integer cast to the enum, throws NotSupportedException
        /// with that value in the message. Inside SearchQueryToCareQuery this aborts conversion of
        /// the whole query.
        /// </summary>
        public static eStrType ConvertStringType(SearchStringType querySearchStringType)
        {
            switch (querySearchStringType)
            {
                case SearchStringType.Auto:
                    return eStrType.Auto;
                case SearchStringType.Short:
                    return eStrType.Short;
                case SearchStringType.IntNum:
                    return eStrType.IntNum;
                case SearchStringType.RealNum:
                    return eStrType.RealNum;
                case SearchStringType.Date:
                    return eStrType.Date;
                case SearchStringType.Phone:
                    return eStrType.Phone;
                case SearchStringType.Code:
                    return eStrType.Code;
                case SearchStringType.Alfa:
                    return eStrType.Alfa;
                case SearchStringType.AlfaNum:
                    return eStrType.AlfaNum;
                case SearchStringType.Const:
                    return eStrType.Const;
                case SearchStringType.Uri:
                    return eStrType.Uri;
                case SearchStringType.XmlBeginTag:
                    return eStrType.XmlBeginTag;
                case SearchStringType.XmlEndTag:
                    return eStrType.XmlEndTag;
                case SearchStringType.Invalid:
                    return eStrType.Invalid;
                case SearchStringType.Default:
                    return eStrType.Default;
                default:
                    throw new NotSupportedException("ConvertStringType() with parameter = " + querySearchStringType);
            }
        }

        /// <summary>
        /// Builds the client result from the first results in the store, taken in store index
        /// order. Each result carries its score and record id, plus the edges that mapType selects.
        /// </summary>
        public static SearchResult CareResultToSearchResult(ResultsStore CareResultStore, eSearchMap mapType, int maximumResultCount = -1)
        {
            SearchResult result = new SearchResult();

            ResItem64 CareResultItem = null;
            Galtarix.Care2.EdgeItem CareEdgeItem;

            //Hent antal resultater
            int resultCount = (int)CareResultStore.GetResultsCount();
            // A positive limit below the stored count caps the loop; otherwise every stored result
            // is taken. With 25 stored results, a limit of 10 gives 10, while -1, 0 or 40 all give
            // 25.
            int MaxResultsCount = (maximumResultCount > 0 && maximumResultCount < resultCount) ? maximumResultCount : resultCount;

            for (uint i = 0; i < MaxResultsCount; i++)
            {
                //Hent resultat fra Care
                CareResultItem = CareResultStore.GetResultByIndex(i);

                Galtarix.QUANODOR.ClientInterface.ResultItem item = new Galtarix.QUANODOR.ClientInterface.ResultItem();
                item.Score = CareResultItem.GetScore();
                item.RecordId = CareResultItem.GetRecID();

                // eFullMap copies both edge lists, eFieldMap copies only field edges and eWordMap
                // copies only word edges. Any other map value leaves both lists empty.
                if (mapType == eSearchMap.eFullMap || mapType == eSearchMap.eFieldMap)
                {
                    //Hent field edges
                    for (uint j = 0; j < CareResultItem.GetFieldEdgesCount(); j++)
                    {
                        CareEdgeItem = CareResultItem.GetFieldEdgeByIndex(j);

                        // Each Care edge is copied field by field into a new client EdgeItem, and
                        // both length values are cast to short.
                        Galtarix.QUANODOR.ClientInterface.EdgeItem edge = new Galtarix.QUANODOR.ClientInterface.EdgeItem();
                        edge.FieldId = CareEdgeItem.Field;
                        edge.QueryCount = CareEdgeItem.Qrycnt;
                        edge.QueryLength = (short)CareEdgeItem.QueryLen;
                        edge.QueryWeight = CareEdgeItem.QueryWeight;
                        edge.Score = CareEdgeItem.EdgeScore;
                        edge.SubfieldId = CareEdgeItem.Subfield;
                        edge.TargetFrequency = CareEdgeItem.TargetFreq;
                        edge.TargetLength = (short)CareEdgeItem.TargetLen;
                        edge.TargetWeight = CareEdgeItem.TargetWeight;

                        item.FieldEdges.Add(edge);

                    }
                }

                if (mapType == eSearchMap.eFullMap || mapType == eSearchMap.eWordMap)
                {
                    //Hent word edges
                    for (uint j = 0; j < CareResultItem.GetWordEdgesCount(); j++)
                    {
                        // Word edges use the same field-by-field mapping as field edges; only the
                        // source list and the target collection differ.
                        CareEdgeItem = CareResultItem.GetWordEdgeByIndex(j);

                        Galtarix.QUANODOR.ClientInterface.EdgeItem edge = new Galtarix.QUANODOR.ClientInterface.EdgeItem();
                        edge.FieldId = CareEdgeItem.Field;
                        edge.QueryCount = CareEdgeItem.Qrycnt;
                        edge.QueryLength = (short)CareEdgeItem.QueryLen;
                        edge.QueryWeight = CareEdgeItem.QueryWeight;
                        edge.Score = CareEdgeItem.EdgeScore;
                        edge.SubfieldId = CareEdgeItem.Subfield;
                        edge.TargetFrequency = CareEdgeItem.TargetFreq;
                        edge.TargetLength = (short)CareEdgeItem.TargetLen;
                        edge.TargetWeight = CareEdgeItem.TargetWeight;

                        item.WordEdges.Add(edge);

                    }
                }

                result.Results.Add(item);

            }

            return result;
        }
    }
}
