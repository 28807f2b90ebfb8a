/*
 * Holds the counters, flags and per-document statistics gathered for one batch session, as a data
 * contract so the whole summary can be written out and read back by a DataContract serializer. It
 * has no logic and no constructor, so every collection stays null until a caller assigns it. A
 * deserializer fills only the members present in the data, so readers should check collections for
 * null before use.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// The empty Namespace keeps member elements free of any namespace. The KnownType list names
    /// the concrete classes that may sit behind the interface-typed members IRules, ISeparation,
    /// IBatchInfo, ISessionInfo and IDocument. The serializer rejects a runtime type it was not
    /// told about, so a new implementation behind one of these members must be added here.
    /// </summary>
    [DataContract(Name = "BatchSummary", Namespace = "")]
    [KnownType(typeof(Rules))]
    [KnownType(typeof(Separation))]
    [KnownType(typeof(BatchInfo))]
    [KnownType(typeof(SessionInfo))]
    [KnownType(typeof(DocStats))]
    [KnownType(typeof(Document))]
    internal class BatchSummary : IBatchSummary
    {
        [DataMember]
        public DateTime SessionStartTime
        { get; set; }

        [DataMember]
        public bool IsAttendent
        { get; set; }

        [DataMember]
        public bool IsManualAndSystemExtraction
        { get; set; }

        [DataMember]
        public bool IsAutomaticClassification
        { get; set; }

        [DataMember]
        public bool IsCorrection
        { get; set; }

        [DataMember]
        public bool IsRecognition
        { get; set; }

        [DataMember]
        public bool IsValidation
        { get; set; }

        [DataMember]
        public bool IsProcessingCompleted
        { get; set; }

        [DataMember]
        public int SuggestedClassesAccepted
        { get; set; }

        [DataMember]
        public int SuggestedClassesChanged
        { get; set; }

        [DataMember]
        public int ConfidentClassesChanged
        { get; set; }

        /// <summary>
        /// Keyed by string, and the value type is the concrete DocStats, so the entries follow its
        /// equality and hash rules.
        /// </summary>
        [DataMember]
        public ConcurrentDictionary< string, DocStats > DocsStats
        { get; set; }

        [DataMember]
        public HashSet<string> PagesMovedInUnLinked
        { get; set; }

        [DataMember]
        public HashSet<string> PagesMovedOutUnLinked
        { get; set; }

        [DataMember]
        public int Keystrokes
        { get; set; }

        [DataMember]
        public int TimeInClassSeparation
        { get; set; }

        [DataMember]
        public bool IsDocumentReview
        { get; set; }

        [DataMember]
        public IRules StartReviewInfo
        { get; set; }

        [DataMember]
        public ISeparation EndReviewInfo
        { get; set; }

        [DataMember]
        public IBatchInfo BatchInfo
        { get; set; }

        [DataMember]
        public ISessionInfo SessionInfo
        { get; set; }

        [DataMember]
        public ConcurrentDictionary<string, bool> DocumentClassifyModes
        { get; set; }

        [DataMember]
        public ConcurrentDictionary<string, bool> FieldExtractModes
        { get; set; }

        [DataMember]
        public ConcurrentDictionary<string, bool> FieldSystemAssigned
        { get; set; }

        [DataMember]
        public ConcurrentDictionary<string, string> FieldCopiedFromDocuments
        { get; set; }

        [DataMember]
        public string BatchActionId
        { get; set; }

        [DataMember]
        public int MessagesCount
        { get; set; }

        [DataMember]
        public List<IDocument> DeletedDocuments
        { get; set; }

        [DataMember]
        public long ServerTimeDifferenceTicks
        { get; set; }
    }
}
