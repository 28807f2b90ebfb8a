/*
 * Request object passed to Search: the caller adds words with AddWord, sets tuning properties, and
 * WCF sends it in the declared member order. Text and FieldWeights are parallel lists, with item i
 * of one pairing with item i of the other. Both AddWord overloads append to both lists, so their
 * counts stay equal.
 */
using System;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.ServiceModel.Configuration;
using System.Security.Principal;
using System.Collections.Generic;

namespace Galtarix.QUANODOR
{
    /// <summary>
    /// Description of the QUANODOR_Search query data element
    /// </summary>
    [DataContract]
    public class SearchQuery
    {
        /// <summary>
        /// These defaults apply only when the object is built in code, because deserialization
        /// skips constructors: up to 100 results, threshold 0.7, full fuzzy search, no map and no
        /// piggyback records.
        /// </summary>
        public SearchQuery()
        {
            Text = new List<String>();
            FieldWeights = new List<Int32>();
            MaximumResults = 100;
            MinimumThreshold = 0.7;
            NumberOfPiggybackRecords = 0;
            SearchType = eDatabaseSearchType.eFullFuzzy;
            MapType = eSearchMap.eNoMap;
            WeightType = eWeightEvalType.WeightEvalSlenFreq;
            MatchingType = eMatchingType.eMatchTarget;
            HighPriorityRequest = false;
            OptimizeForPrecision = false;
            MaxIntermediateResults = 2000;         
        }

        /// <summary>
        /// Uses field weight 1, so AddWord("a") equals AddWord("a", 1).
        /// </summary>
        public void AddWord(String word)
        {
            Text.Add(word);
            FieldWeights.Add(1);

        }

        public void AddWord(String word, Int32 fieldWeight)
        {
            Text.Add(word);
            FieldWeights.Add(fieldWeight);
        }

        /// <summary>
        /// The private setter lets callers change only the list contents, so adding through AddWord
        /// is what keeps the two lists aligned.
        /// </summary>
        [DataMember(Order = 1)]
        public List<string> Text { get; private set; }
        [DataMember(Order = 2)]
        public List<int> FieldWeights { get; private set; }
        [DataMember(Order = 3)]
        public eDatabaseSearchType SearchType { get; set; }
        [DataMember(Order = 4)]
        public uint MaximumResults { get; set; }
        [DataMember(Order = 5)]
        public double MinimumThreshold { get; set; }
        [DataMember(Order = 6)]
        public eSearchMap MapType { get; set; }
        [DataMember(Order = 7)]
        public eWeightEvalType WeightType { get; set; }
        [DataMember(Order = 8)]
        public eMatchingType MatchingType { get; set; }
        [DataMember(Order = 9)]
        public Int32 NumberOfPiggybackRecords { get; set; }
        [DataMember(Order = 10)]
        public Boolean HighPriorityRequest { get; set; }
        [DataMember(Order = 11)]
        public Boolean OptimizeForPrecision { get; set; }
        [DataMember(Order = 12)]
        public Int32 MaxIntermediateResults { get; set; }
    }
}
