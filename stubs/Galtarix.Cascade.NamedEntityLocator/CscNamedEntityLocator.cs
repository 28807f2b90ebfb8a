// Stand-in for the native engine's named entity locator type library wrapper (Galtarix.Cascade.NamedEntityLocator),
// which no file of the suite holds: how the locator extracts (a number with its confidence, or a table model whose
// columns take the entity's text, confidence, type and sentiment) and its filters, kept as set, and the entity types
// that it knows, with only the members that callers use. Finding entities is the NLP engine's work: the stand-in
// knows no entity types and locates nothing.
namespace Galtarix.Cascade.NamedEntityLocator
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscLocNamedEntityExtractionMode
    {
        NamedEntityNumberAndNumberConfidence = 0,
        NamedEntityTableModel = 1,
        ModeTable = NamedEntityTableModel
    }

    [ComImport, Guid("342DBB50-A38A-4F51-BB0A-BC90CDD677E4"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscEntityTypes
    {
        int Count { get; }
        string this[int Index] { get; }
    }

    [ComImport, Guid("95AFF95C-7D97-461F-81EE-81F086D9E89A"), CoClass(typeof(CscEntityTypesClass))]
    public interface CscEntityTypes : ICscEntityTypes
    {
    }

    public class CscEntityTypesClass : CscEntityTypes
    {
        private readonly List<string> entityTypes = new List<string>();

        public virtual int Count => entityTypes.Count;

        public virtual string this[int Index] => entityTypes[Index];
    }

    [ComImport, Guid("E20F1C35-A781-4345-8889-05CF23702D79"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscNamedEntityLocator : ICscExtractionMethod
    {
        CscLocNamedEntityExtractionMode ExtractionMode { get; set; }
        new string TableModelName { get; set; }
        int GlobalColumnIdText { get; set; }
        int GlobalColumnIdConfidence { get; set; }
        int GlobalColumnIdType { get; set; }
        int GlobalColumnIdSentiment { get; set; }
        string FilterByEntityType { get; set; }
        double FilterByConfidenceThreshold { get; set; }
        double FilterBySentimentRangeMin { get; set; }
        double FilterBySentimentRangeMax { get; set; }
        bool FilterBySentimentInverse { get; set; }
        CscEntityTypes EntityTypes { get; }
    }

    [ComImport, Guid("2B49A60F-2381-47C6-A888-F36453177B34"), CoClass(typeof(CscNamedEntityLocatorClass))]
    public interface CscNamedEntityLocator : ICscNamedEntityLocator
    {
    }

    public class CscNamedEntityLocatorClass : ExtractionMethod, CscNamedEntityLocator
    {
        public CscNamedEntityLocatorClass() : base("NamedEntityLocator")
        {
        }

        public virtual CscLocNamedEntityExtractionMode ExtractionMode { get; set; }
        public virtual int GlobalColumnIdText { get; set; } = -1;
        public virtual int GlobalColumnIdConfidence { get; set; } = -1;
        public virtual int GlobalColumnIdType { get; set; } = -1;
        public virtual int GlobalColumnIdSentiment { get; set; } = -1;
        public virtual string FilterByEntityType { get; set; } = string.Empty;
        public virtual double FilterByConfidenceThreshold { get; set; }
        public virtual double FilterBySentimentRangeMin { get; set; } = -1;
        public virtual double FilterBySentimentRangeMax { get; set; } = 1;
        public virtual bool FilterBySentimentInverse { get; set; }
        public virtual CscEntityTypes EntityTypes { get; } = new CscEntityTypesClass();
    }
}
