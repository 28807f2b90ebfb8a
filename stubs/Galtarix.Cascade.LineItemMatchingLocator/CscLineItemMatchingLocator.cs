// Stand-in for the native engine's line item matching locator type library wrapper
// (Galtarix.Cascade.LineItemMatchingLocator), which no file of the suite holds: the locator's unassisted-training,
// matching and order database settings, with only the members that callers use. The settings are kept as set;
// building a model from learning files and matching line items to orders are the native engine's work, so
// RebuildModel writes no model and locating finds nothing.
namespace Galtarix.Cascade.LineItemMatchingLocator
{
    using System.Collections;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;
    using Galtarix.Cascade.XDoc;

    [ComImport, Guid("B8FC0C89-AFBD-4208-9749-5E1906D28C3B"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscLineItemMatchingLocator : ICscExtractionMethod
    {
        bool UseUnassistedTraining { get; set; }
        int CacheSize { get; set; }
        int CacheStepSize { get; set; }
        int MaximumNumberOfDocs { get; set; }
        bool StopTrainingAfterMaxNumOfDocs { get; set; }
        void RebuildModel(string ModelPath, string TrainingPath);
        bool UseModelFile { get; set; }
        string TableModel { get; set; }
        string PONumberLocatorName { get; set; }
        string VendorIDLocatorName { get; set; }
        string PONumberFormatterName { get; set; }
        string AmountFormatterName { get; set; }
        string PercentageFormatterName { get; set; }
        double MinConfidence { get; set; }
        double MinConfidenceVendorIDLocator { get; set; }
        int MaximumNumberOfDiscoveryPOs { get; set; }
        bool PerformPODiscovery { get; set; }
        double OverPriceInPercent { get; set; }
        double UnderPriceInPercent { get; set; }
        void AddGeoID(int GeoID);
        void RemoveGeoID(int GeoID);
        int GetGeoIDCount();
        int GetGeoID(int Index);
        string DatabaseName { get; set; }
        string GetDBColName(CscContentType ContentType);
        void SetDBColName(CscContentType ContentType, string ColumnName);
        string GetAdditionalDBColName(string ModelColumnName);
        void SetAdditionalDBColName(string ModelColumnName, string ColumnName);
        string GetContentTypeLocalized(CscContentType ContentType);
        CscDisambiguationFields DisambiguationFields { get; }
    }

    /// <summary>What a column of the order database holds, for matching line items to order positions.</summary>
    public enum CscContentType
    {
        PositionNumber,
        ArticleNumber,
        Description,
        Quantity,
        UnitPrice,
        TotalPrice
    }

    /// <summary>The contents that tell order positions apart when several fit a line item, in the order they are
    /// tried.</summary>
    [ComImport, Guid("0F3C1B6E-6C62-4C8B-9E27-2A5B0F1B7D41"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface CscDisambiguationFields : IEnumerable
    {
        int Count { get; }
        CscDisambiguationField this[int Index] { get; }
        CscDisambiguationField Add();
        void Clear();
    }

    public class CscDisambiguationFieldsClass : CscDisambiguationFields
    {
        private readonly List<CscDisambiguationField> fields = new List<CscDisambiguationField>();

        public virtual int Count => fields.Count;
        public virtual CscDisambiguationField this[int Index] => fields[Index];

        public virtual CscDisambiguationField Add()
        {
            var field = new DisambiguationField();
            fields.Add(field);
            return field;
        }

        public virtual void Clear() => fields.Clear();
        public IEnumerator GetEnumerator() => fields.GetEnumerator();

        private class DisambiguationField : CscDisambiguationField
        {
            public object ContentType { get; set; }
            public bool Enabled { get; set; }
        }
    }

    [ComImport, Guid("C504C2DB-DC72-42F0-AA88-77217513D24D"), CoClass(typeof(CscLineItemMatchingLocatorClass))]
    public interface CscLineItemMatchingLocator : ICscLineItemMatchingLocator
    {
    }

    public class CscLineItemMatchingLocatorClass : ExtractionMethod, CscLineItemMatchingLocator
    {
        /// <summary>Named "LineItemMatchingLocator", the name that the relation evaluator's dialog knows it by.</summary>
        public CscLineItemMatchingLocatorClass() : base("LineItemMatchingLocator")
        {
        }

        public virtual bool UseUnassistedTraining { get; set; }
        // A new locator learns in steps of a thousand documents, up to ten thousand.
        public virtual int CacheSize { get; set; } = 1000;
        public virtual int CacheStepSize { get; set; } = 1000;
        public virtual int MaximumNumberOfDocs { get; set; } = 10000;
        public virtual bool StopTrainingAfterMaxNumOfDocs { get; set; }

        public virtual bool UseModelFile { get; set; }
        public virtual string TableModel { get; set; } = string.Empty;
        public virtual string PONumberLocatorName { get; set; } = string.Empty;
        public virtual string VendorIDLocatorName { get; set; } = string.Empty;
        public virtual string PONumberFormatterName { get; set; } = string.Empty;
        public virtual string AmountFormatterName { get; set; } = string.Empty;
        public virtual string PercentageFormatterName { get; set; } = string.Empty;
        public virtual double MinConfidence { get; set; }
        public virtual double MinConfidenceVendorIDLocator { get; set; }
        public virtual int MaximumNumberOfDiscoveryPOs { get; set; }
        public virtual bool PerformPODiscovery { get; set; }
        public virtual double OverPriceInPercent { get; set; }
        public virtual double UnderPriceInPercent { get; set; }
        public virtual string DatabaseName { get; set; } = string.Empty;
        public override CscExtractionFieldType RequiredFieldType => CscExtractionFieldType.CscFieldTypeTable;

        private readonly List<int> geoIds = new List<int>();
        private readonly Dictionary<CscContentType, string> columns = new Dictionary<CscContentType, string>();
        private readonly Dictionary<string, string> additionalColumns = new Dictionary<string, string>();

        public virtual void AddGeoID(int GeoID) => geoIds.Add(GeoID);
        public virtual void RemoveGeoID(int GeoID) => geoIds.Remove(GeoID);
        public virtual int GetGeoIDCount() => geoIds.Count;
        public virtual int GetGeoID(int Index) => geoIds[Index];

        /// <summary>The order database column of a content; empty where none is mapped.</summary>
        public virtual string GetDBColName(CscContentType ContentType) => columns.TryGetValue(ContentType, out var column) ? column : string.Empty;
        public virtual void SetDBColName(CscContentType ContentType, string ColumnName) => columns[ContentType] = ColumnName ?? string.Empty;
        public virtual string GetAdditionalDBColName(string ModelColumnName) => additionalColumns.TryGetValue(ModelColumnName, out var column) ? column : string.Empty;
        public virtual void SetAdditionalDBColName(string ModelColumnName, string ColumnName) => additionalColumns[ModelColumnName] = ColumnName ?? string.Empty;

        /// <summary>The name of a content as the dialogs show it: its words.</summary>
        public virtual string GetContentTypeLocalized(CscContentType ContentType) =>
            System.Text.RegularExpressions.Regex.Replace(ContentType.ToString(), "(?<=[a-z])(?=[A-Z])", " ");

        /// <summary>A new locator tries every content, in the order of the contents.</summary>
        public virtual CscDisambiguationFields DisambiguationFields { get; } = NewDisambiguationFields();

        private static CscDisambiguationFields NewDisambiguationFields()
        {
            var fields = new CscDisambiguationFieldsClass();
            foreach (CscContentType content in System.Enum.GetValues(typeof(CscContentType)))
            {
                var field = fields.Add();
                field.ContentType = content;
                field.Enabled = true;
            }

            return fields;
        }

        /// <summary>No model is built without the native engine.</summary>
        public virtual void RebuildModel(string ModelPath, string TrainingPath)
        {
        }
    }
}
