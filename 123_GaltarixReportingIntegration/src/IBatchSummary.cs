/*
 * Declares the state of one batch session as settable properties: a start time, boolean mode
 * flags, integer counters, string-keyed concurrent dictionaries, string hash sets, a list of
 * documents and references to batch, session and review objects. Since every member has a setter,
 * callers can replace whole collections, not just their contents.
 */
using Galtarix.Reporting.Common;
using Galtarix.Reporting.Integration.DTO;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using System.Web.Services.Description;
using System.Xml.Serialization;

namespace Galtarix.Reporting.Integration
{
    internal interface IBatchSummary
    {
        DateTime SessionStartTime { get; set; }

        bool IsAttendent { get; set; }

        bool IsManualAndSystemExtraction { get; set; }

        bool IsAutomaticClassification { get; set; }

        bool IsCorrection { get; set; }

        bool IsRecognition { get; set; }

        bool IsValidation { get; set; }

        bool IsProcessingCompleted { get; set; }

        int SuggestedClassesAccepted { get; set; }

        int SuggestedClassesChanged { get; set; }

        int ConfidentClassesChanged { get; set; }

        /// <summary>
        /// The concurrent dictionary lets several threads add or update per-key entries without
        /// outside locking.
        /// </summary>
        ConcurrentDictionary<string, DocStats> DocsStats { get; set; }

        HashSet<string> PagesMovedInUnLinked { get; set; }

        HashSet<string> PagesMovedOutUnLinked { get; set; }

        int Keystrokes { get; set; }

        int TimeInClassSeparation { get; set; }

        bool IsDocumentReview { get; set; }

        IRules StartReviewInfo { get; set; }

        ISeparation EndReviewInfo { get; set; }

        IBatchInfo BatchInfo { get; set; }

        ISessionInfo SessionInfo { get; set; }

        /// <summary>
        /// Keys map to yes/no flags; a key that is missing is distinct from one stored as false.
        /// </summary>
        ConcurrentDictionary<string, bool> DocumentClassifyModes { get; set; }

        ConcurrentDictionary<string, bool> FieldExtractModes { get; set; }

        ConcurrentDictionary<string, bool> FieldSystemAssigned { get; set; }

        ConcurrentDictionary<string, string> FieldCopiedFromDocuments { get; set; }

        string BatchActionId { get; set; }

        int MessagesCount { get; set; }

        List<IDocument> DeletedDocuments { get; set; }

        /// <summary>
        /// Held as ticks of 100 nanoseconds, so 10,000,000 ticks equal one second.
        /// </summary>
        long ServerTimeDifferenceTicks { get; set; }
    }
}
