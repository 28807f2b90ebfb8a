/*
 * Data contracts for the reply to a search: a SearchResult holds ResultItem entries, and each
 * ResultItem holds a record ID, a score, two lists of EdgeItem and nested word lists. The explicit
 * DataMember orders fix the element order on the wire, so client and server copies must match.
 * ConnectionHelper raises MaxItemsInObjectGraph to Int32.MaxValue, which bounds how many of these
 * objects one reply may carry.
 */
using System;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.ServiceModel.Configuration;
using System.Collections.Generic;

namespace Galtarix.QUANODOR.ClientInterface
{
    [DataContract]
    public class EdgeItem
    {
        [DataMember(Order = 1)]
        public UInt16 FieldID { get; set; }
        [DataMember(Order = 2)]
        public UInt16 SubfieldID { get; set; }
        [DataMember(Order = 3)]
        public UInt16 QueryCount { get; set; }
        [DataMember(Order = 4)]
        public Single QueryWeight { get; set; }
        [DataMember(Order = 5)]
        public Single TargetWeight { get; set; }
        [DataMember(Order = 6)]
        public Single Score { get; set; }
        [DataMember(Order = 7)]
        public UInt32 TargetFrequency { get; set; }
        [DataMember(Order = 8)]
        public Int16 QueryLength { get; set; }
        [DataMember(Order = 9)]
        public Int16 TargetLength { get; set; }

        /// <summary>
        /// All members start at zero. DataContractSerializer does not call this constructor when
        /// deserializing, so these values apply only to instances built in code.
        /// </summary>
        public EdgeItem()
        {
            FieldID = 0;
            SubfieldID = 0;
            QueryCount = 0;
            QueryWeight = 0;
            TargetWeight = 0;
            Score = 0;
            TargetFrequency = 0;
            QueryLength = 0;
            TargetLength = 0;
        }
    }

    [DataContract]
    public class ResultItem
    {
        [DataMember(Order = 1)]
        public UInt64 RecordID { get; set; }
        [DataMember(Order = 2)]
        public Single Score { get; set; }
        [DataMember(Order = 3)]
        public List<EdgeItem> WordEdges { get; private set; }
        [DataMember(Order = 4)]
        public List<EdgeItem> FieldEdges { get; private set; }
        [DataMember(Order = 5)]
        public List<List<String>> WordList { get; set; }

        /// <summary>
        /// Lists start empty so code can add to them directly, and the private setters still let
        /// the serializer fill them. A received reply that lacks a list leaves it null, because
        /// this constructor is skipped.
        /// </summary>
        public ResultItem()
        {
            RecordID = 0;
            Score = 0;
            WordEdges = new List<EdgeItem>();
            FieldEdges = new List<EdgeItem>();
            WordList = new List<List<string>>();
        }
    }

    [DataContract]
    public class SearchResult
    {
        [DataMember(Order = 1)]
        public List<ResultItem> Results { get; private set; }
        [DataMember(Order = 2)]
        public List<String> PiggybackRecords { get; set; }
        [DataMember(Order = 3)]
        public Int32 RevisionNumber { get; set; }
        [DataMember(Order = 4)]
        public string ProcessedBy { get; set; }

        /// <summary>
        /// PiggybackRecords alone starts null rather than empty, so readers must check it before
        /// use.
        /// </summary>
        public SearchResult()
        {
            Results = new List<ResultItem>();
            PiggybackRecords = null;
            RevisionNumber = 0;
            ProcessedBy = String.Empty;
        }

    }
}
