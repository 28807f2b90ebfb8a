// Stand-in for the native engine's standard evaluator type library wrapper (Galtarix.Cascade.StandardEvaluator),
// which no file of the suite holds: the standard and the relation evaluator, with only the members that callers
// use. The settings and the list of input locators are kept as set. The standard evaluator takes the alternatives of
// its input locators (best first, as many as it returns; empty ones dropped where it ignores them, and those under
// its threshold where it asks for agreement); weighing them against each other, and sub-fields' results, are the
// native engine's work. The relation evaluator takes the alternatives of its first locator that stand in its relation
// (left of, right of, above, below; on the same line where it asks) to an alternative of its second locator; their
// confidence stays theirs, and the distance in millimetres is kept as set (the stand-in's documents have no
// resolution to measure it by).
namespace Galtarix.Cascade.StandardEvaluator
{
    using System.Collections.Generic;
    using System.Linq;
    using System.Runtime.InteropServices;
    using Galtarix.Cascade.Project;
    using Galtarix.Cascade.StandIn;

    public enum CscStandardEvaluatorType
    {
        cevtEquals = 0,
        cevtContains = 1
    }

    [ComImport, Guid("C3A4DE88-572E-30BE-B4E0-38DD6267B6BE"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscStandardEvaluator : ICscExtractionMethod
    {
        CscStandardEvaluatorType Type { get; set; }
        double Threshold { get; set; }
        int NumberOfAlternatives { get; set; }
        int MinNumOfRows { get; set; }
        bool IgnoreEmptyAlternatives { get; set; }
        int LocatorCount { get; }
        void AddLocator(string LocatorName);
        void DeleteLocator(int Index);
        string GetLocator(int Index);
        bool LocatorExists(string LocatorName);
        void SwapLocators(int Index1, int Index2);
    }

    [ComImport, Guid("475D8065-EACA-3813-A237-B0266B9D033B"), CoClass(typeof(CscStandardEvaluatorClass))]
    public interface CscStandardEvaluator : ICscStandardEvaluator
    {
    }

    /// <summary>Evaluates the alternatives of an ordered list of input locators ("Locator" or "Locator.SubField").</summary>
    public class CscStandardEvaluatorClass : ExtractionMethod, CscStandardEvaluator
    {
        private readonly List<string> locators = new List<string>();

        public CscStandardEvaluatorClass() : base("CscStandardEvaluator")
        {
        }

        public virtual CscStandardEvaluatorType Type { get; set; }
        public virtual double Threshold { get; set; }
        public virtual int NumberOfAlternatives { get; set; } = 1;
        public virtual int MinNumOfRows { get; set; } = 1;
        public virtual bool IgnoreEmptyAlternatives { get; set; }
        public virtual int LocatorCount => locators.Count;
        public override bool CanEvaluate => true;
        public virtual void AddLocator(string LocatorName) => locators.Add(LocatorName);
        public virtual void DeleteLocator(int Index) => locators.RemoveAt(Index);
        public virtual string GetLocator(int Index) => locators[Index];
        public virtual bool LocatorExists(string LocatorName) => locators.Contains(LocatorName);

        public virtual void SwapLocators(int Index1, int Index2)
        {
            var first = locators[Index1];
            locators[Index1] = locators[Index2];
            locators[Index2] = first;
        }

        public override int GetInputLocatorCount(int SubFieldIndex) => locators.Count;

        public override string GetInputLocator(int SubFieldIndex, int InputLocatorIndex, ref string InputLocatorSubFieldName)
        {
            var parts = locators[InputLocatorIndex].Split(new[] { '.' }, 2);
            InputLocatorSubFieldName = parts.Length > 1 ? parts[1] : string.Empty;
            return parts[0];
        }

        public override IEnumerable<XDoc.CscXDocFieldAlternative> Evaluate(XDoc.CscXDocument document)
        {
            return locators.Where(l => !l.Contains(".")).SelectMany(l => AlternativesOf(document, l))
                .Where(a => !IgnoreEmptyAlternatives || !string.IsNullOrEmpty(a.Text))
                .Where(a => Type != CscStandardEvaluatorType.cevtEquals || a.Confidence >= Threshold)
                .OrderByDescending(a => a.Confidence).Take(NumberOfAlternatives);
        }
    }

    public enum CscRelationEvaluatorConfidenceType
    {
        best = 0,
        alwaysFirst = 1,
        alwaysZero = 2
    }

    public enum CscRelationEvaluatorRelation
    {
        left = 0,
        right = 1,
        above = 2,
        below = 3
    }

    [ComImport, Guid("58D0B8BC-4BBA-3E66-84DC-17DB557B934E"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ICscRelationEvaluator : ICscExtractionMethod
    {
        string Locator1 { get; set; }
        string Locator2 { get; set; }
        CscRelationEvaluatorRelation Relation { get; set; }
        CscRelationEvaluatorConfidenceType ConfidenceType { get; set; }
        bool UseDistance { get; set; }
        double Distance { get; set; }
        bool SameLine { get; set; }
        int NumberOfAlternatives { get; set; }
    }

    [ComImport, Guid("EB11055A-9C9A-3F99-B242-26C73E8BD56E"), CoClass(typeof(CscRelationEvaluatorClass))]
    public interface CscRelationEvaluator : ICscRelationEvaluator
    {
    }

    /// <summary>Relates the alternatives of two input locators by their position on the page.</summary>
    public class CscRelationEvaluatorClass : ExtractionMethod, CscRelationEvaluator
    {
        public CscRelationEvaluatorClass() : base("CscRelationEvaluator")
        {
        }

        public virtual string Locator1 { get; set; } = string.Empty;
        public virtual string Locator2 { get; set; } = string.Empty;
        public virtual CscRelationEvaluatorRelation Relation { get; set; }
        public virtual CscRelationEvaluatorConfidenceType ConfidenceType { get; set; }
        public virtual bool UseDistance { get; set; }
        public virtual double Distance { get; set; }
        public virtual bool SameLine { get; set; }
        public virtual int NumberOfAlternatives { get; set; } = 1;
        public override bool CanEvaluate => true;
        public override int GetInputLocatorCount(int SubFieldIndex) => 2;

        public override string GetInputLocator(int SubFieldIndex, int InputLocatorIndex, ref string InputLocatorSubFieldName)
        {
            var parts = (InputLocatorIndex == 0 ? Locator1 : Locator2).Split(new[] { '.' }, 2);
            InputLocatorSubFieldName = parts.Length > 1 ? parts[1] : string.Empty;
            return parts[0];
        }

        public override IEnumerable<XDoc.CscXDocFieldAlternative> Evaluate(XDoc.CscXDocument document)
        {
            var others = AlternativesOf(document, Locator2).ToList();
            return AlternativesOf(document, Locator1).Where(a => others.Any(b => InRelation(a, b))).Take(NumberOfAlternatives);
        }

        /// <summary>Whether the alternative stands in the relation to the other one.</summary>
        private bool InRelation(XDoc.CscXDocFieldAlternative alternative, XDoc.CscXDocFieldAlternative other)
        {
            bool sameLine = alternative.PageIndex == other.PageIndex && alternative.Top < other.Top + other.Height && other.Top < alternative.Top + alternative.Height;
            switch (Relation)
            {
                case CscRelationEvaluatorRelation.left: return alternative.Left + alternative.Width <= other.Left && (!SameLine || sameLine);
                case CscRelationEvaluatorRelation.right: return alternative.Left >= other.Left + other.Width && (!SameLine || sameLine);
                case CscRelationEvaluatorRelation.above: return alternative.Top + alternative.Height <= other.Top;
                default: return alternative.Top >= other.Top + other.Height;
            }
        }
    }
}
