// Stand-in for the native engine's database evaluator type library wrapper (Galtarix.Cascade.DBEvaluator), which no
// file of the suite holds: the evaluator that checks its input locators' values against a project database, with only
// the members that callers use. The database, the field mapping (a database field, the input locator that fills it,
// how it is evaluated and reconstructed) and the thresholds are kept as set; setting the database gives the mapping
// that database's fields in the project of the locator definition that holds the evaluator. Searching the database is
// the native engine's work: the evaluator gives one alternative whose sub-fields are the database fields, each holding
// the best alternative of the input locator mapped to it (a field mapped to none stays empty).
namespace Galtarix.Cascade.DBEvaluator
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscDBEvalType
    {
        DBEvalExact = 0,
        DBEvalPartial = 1,
        DBEvalNone = 2
    }

    public enum CscDBReconstructionType
    {
        DBReconstNever = 0,
        DBReconstPartial = 1,
        DBReconstAlways = 2
    }

    [ComImport, Guid("A817B61B-64E4-4135-AC6D-87CC69A7ADC7"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscDatabaseEvaluator : ICscExtractionMethod
    {
        string DatabaseName { get; set; }
        int FieldCount { get; }
        string[] FieldNames { get; set; }
        string[] LocatorNames { get; set; }
        CscDBEvalType[] EvaluationType { get; set; }
        CscDBReconstructionType[] ReconstructionType { get; set; }
        double SingleFieldThreshold { get; set; }
        double SingleFieldDistance { get; set; }
        double RecordThreshold { get; set; }
        double RecordDistance { get; set; }
    }

    [ComImport, Guid("0E672700-374A-425A-A80C-549BD3FA1491"), CoClass(typeof(CscDatabaseEvaluatorClass))]
    public interface CscDatabaseEvaluator : ICscDatabaseEvaluator
    {
    }

    public class CscDatabaseEvaluatorClass : ExtractionMethod, CscDatabaseEvaluator
    {
        public CscDatabaseEvaluatorClass() : base("CscDatabaseEvaluator")
        {
        }

        private string databaseName = string.Empty;

        /// <summary>Setting it gives the evaluator the fields of that database in its project (none without one), each
        /// mapped to no locator, evaluated exactly and always reconstructed.</summary>
        public virtual string DatabaseName
        {
            get => databaseName;
            set
            {
                databaseName = value;
                var database = Project != null && Project.Databases.ItemExists(value) ? Project.Databases.ItemByName(value) : null;
                FieldNames = Enumerable.Range(0, database?.FieldCount ?? 0).Select(i => database.FieldName(i)).ToArray();
                LocatorNames = FieldNames.Select(n => string.Empty).ToArray();
                EvaluationType = FieldNames.Select(n => CscDBEvalType.DBEvalExact).ToArray();
                ReconstructionType = FieldNames.Select(n => CscDBReconstructionType.DBReconstAlways).ToArray();
            }
        }

        public virtual int FieldCount => FieldNames.Length;
        public virtual string[] FieldNames { get; set; } = new string[0];
        public virtual string[] LocatorNames { get; set; } = new string[0];
        public virtual CscDBEvalType[] EvaluationType { get; set; } = new CscDBEvalType[0];
        public virtual CscDBReconstructionType[] ReconstructionType { get; set; } = new CscDBReconstructionType[0];
        public virtual double SingleFieldThreshold { get; set; } = 0.6;
        public virtual double SingleFieldDistance { get; set; } = 0.1;
        public virtual double RecordThreshold { get; set; } = 0.6;
        public virtual double RecordDistance { get; set; } = 0.1;
        public override bool CanEvaluate => true;
        public override int GetInputLocatorCount(int SubFieldIndex) => LocatorNames.Count(n => !string.IsNullOrEmpty(n));

        public override string GetInputLocator(int SubFieldIndex, int InputLocatorIndex, ref string InputLocatorSubFieldName)
        {
            var parts = LocatorNames.Where(n => !string.IsNullOrEmpty(n)).ElementAt(InputLocatorIndex).Split(new[] { '.' }, 2);
            InputLocatorSubFieldName = parts.Length > 1 ? parts[1] : string.Empty;
            return parts[0];
        }

        public override IEnumerable<KeyValuePair<string, XDoc.CscXDocFieldAlternative>> EvaluateSubFields(XDoc.CscXDocument document)
        {
            for (int i = 0; i < FieldNames.Length; i++)
            {
                string locator = i < LocatorNames.Length ? LocatorNames[i] : string.Empty;
                yield return new KeyValuePair<string, XDoc.CscXDocFieldAlternative>(FieldNames[i], AlternativesOf(document, locator).FirstOrDefault());
            }
        }
    }
}
