// Stand-in for the native engine's unstructured extraction locator type library wrapper
// (Galtarix.Cascade.UnstructuredExtractionLoc), which no file of the suite holds: the locator, named
// "UnstructuredExtraction" as the engine names it, and whether it collects documents for its training, with only
// the members that callers use. Its sub-fields (unique names) and the number of documents it trains on are kept as set;
// training on the documents, and so its extraction data, is the native engine's work: it is never trained here.
namespace Galtarix.Cascade.UnstructuredExtractionLoc
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    [ComImport, Guid("B6268233-22B9-443A-A5A8-B493D4497405"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscUnstructuredExtractionLocator : ICscExtractionMethod
    {
        bool CollectDocuments { get; set; }
        int MaxNumberOfTrainingDocuments { get; set; }
        bool IsTrained { get; }
        int SubFieldCount { get; }
        string SubFieldName(int Index);
        bool SubFieldNameExists(string Name);
        void AddSubField(string Name);
        void RenameSubField(string OldName, string NewName);
        void DeleteSubFieldByIndex(int Index);
        void ClearExtractionData();
    }

    [ComImport, Guid("BA136345-1996-4B24-9CFC-BAE198C4E3C8"), CoClass(typeof(CscUnstructuredExtractionLocatorClass))]
    public interface CscUnstructuredExtractionLocator : ICscUnstructuredExtractionLocator
    {
    }

    public class CscUnstructuredExtractionLocatorClass : ExtractionMethod, CscUnstructuredExtractionLocator
    {
        public CscUnstructuredExtractionLocatorClass() : base("UnstructuredExtraction")
        {
        }

        private readonly List<string> subFields = new List<string>();

        public virtual bool CollectDocuments { get; set; }
        public virtual int MaxNumberOfTrainingDocuments { get; set; } = 500;
        public virtual bool IsTrained => false;
        public virtual int SubFieldCount => subFields.Count;
        public override IList<string> SubFieldNames => subFields.ToList();
        public virtual string SubFieldName(int Index) => subFields[Index];
        public virtual bool SubFieldNameExists(string Name) => subFields.Contains(Name, StringComparer.OrdinalIgnoreCase);

        public virtual void AddSubField(string Name)
        {
            if (SubFieldNameExists(Name)) throw new ArgumentException("A sub-field named " + Name + " exists already.");
            subFields.Add(Name);
        }

        /// <summary>Renames a sub-field; a name that another sub-field has already is refused.</summary>
        public virtual void RenameSubField(string OldName, string NewName)
        {
            if (!string.Equals(OldName, NewName, StringComparison.OrdinalIgnoreCase) && SubFieldNameExists(NewName))
                throw new ArgumentException("A sub-field named " + NewName + " exists already.");
            subFields[subFields.IndexOf(OldName)] = NewName;
        }

        public virtual void DeleteSubFieldByIndex(int Index) => subFields.RemoveAt(Index);
        public virtual void ClearExtractionData()
        {
        }
    }
}
